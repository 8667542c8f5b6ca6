' InitializeReply carries the values of an initialization reply as an XML-serializable object.
' Each property wraps a private field, and its setter stores the value and then raises
' PropertyChanged with the property's name, so bound views refresh. The Order values on the
' properties fix the element sequence, 0 to 12, that XmlSerializer reads and writes. FPLUpdate and
' Line are partial classes; this file adds to each only the PropertyChanged event that
' INotifyPropertyChanged requires.
Imports System.Net.NetworkInformation
Imports System.ServiceModel
Imports FPLM_Client.FPLM

Namespace FPLM
    ''' <summary>
    ''' XmlType places the type in the service's XML namespace. Incoming element names and that
    ''' namespace must match it, or XmlSerializer skips the elements and the properties keep their
    ''' default values.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://soap.vendor.example/")>
    Public Class InitializeReply
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Writing a backing field directly changes the value without raising PropertyChanged.
        ''' </summary>
        Private serverTimeField As Date

        Private initStatusField As String

        Private initMessageField As String

        Private dispUTCField As Boolean

        Private aNSP_ZugangField As String

        Private iCAOField As String

        Private nameField As String

        Private latitudeField As Double

        Private longitudeField As Double

        Private passwordField As String

        Private fPLColumnsField() As FPLColumn

        Private dispECETField As Boolean

        Private windowPosField As String

        ''' <summary>
        ''' Once any member has an Order, XmlSerializer requires every serialized member to have
        ''' one. The values must stay unique, and elements are read in this sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property ServerTime() As Date
            Get
                Return Me.serverTimeField
            End Get
            Set(ByVal value As Date)
                Me.serverTimeField = value
                ' Raised after the field is written, so handlers that read ServerTime see the new
                ' value. It fires on every assignment, including unchanged values and assignments
                ' made during deserialization.
                Me.RaisePropertyChanged("ServerTime")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property InitStatus() As String
            Get
                Return Me.initStatusField
            End Get
            Set(ByVal value As String)
                Me.initStatusField = value
                Me.RaisePropertyChanged("InitStatus")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
        Public Property InitMessage() As String
            Get
                Return Me.initMessageField
            End Get
            Set(ByVal value As String)
                Me.initMessageField = value
                Me.RaisePropertyChanged("InitMessage")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property DispUTC() As Boolean
            Get
                Return Me.dispUTCField
            End Get
            Set(ByVal value As Boolean)
                Me.dispUTCField = value
                Me.RaisePropertyChanged("DispUTC")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>
        Public Property ANSP_Zugang() As String
            Get
                Return Me.aNSP_ZugangField
            End Get
            Set(ByVal value As String)
                Me.aNSP_ZugangField = value
                Me.RaisePropertyChanged("ANSP_Zugang")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>
        Public Property ICAO() As String
            Get
                Return Me.iCAOField
            End Get
            Set(ByVal value As String)
                Me.iCAOField = value
                Me.RaisePropertyChanged("ICAO")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set(ByVal value As String)
                Me.nameField = value
                Me.RaisePropertyChanged("Name")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>
        Public Property Latitude() As Double
            Get
                Return Me.latitudeField
            End Get
            Set(ByVal value As Double)
                Me.latitudeField = value
                Me.RaisePropertyChanged("Latitude")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>
        Public Property Longitude() As Double
            Get
                Return Me.longitudeField
            End Get
            Set(ByVal value As Double)
                Me.longitudeField = value
                Me.RaisePropertyChanged("Longitude")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set(ByVal value As String)
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property

        ''' <summary>
        ''' Serialized as one wrapping element with a child per FPLColumn. A null array is written
        ''' as no element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=10)>
        Public Property FPLColumns() As FPLColumn()
            Get
                Return Me.fPLColumnsField
            End Get
            Set(ByVal value As FPLColumn())
                Me.fPLColumnsField = value
                Me.RaisePropertyChanged("FPLColumns")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>
        Public Property DispECET() As Boolean
            Get
                Return Me.dispECETField
            End Get
            Set(ByVal value As Boolean)
                Me.dispECETField = value
                Me.RaisePropertyChanged("DispECET")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>
        Public Property WindowPos() As String
            Get
                Return Me.windowPosField
            End Get
            Set(ByVal value As String)
                Me.windowPosField = value
                Me.RaisePropertyChanged("WindowPos")
            End Set
        End Property

        ''' <summary>
        ''' RaiseEvent does nothing until a handler is attached.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The name passed must match a property name exactly, because bindings compare it with the
        ''' property they watch. A misspelt name refreshes nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class


End Namespace
Namespace FPLM

    Partial Public Class FPLUpdate
        Implements System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' Declares the event INotifyPropertyChanged requires, so bindings can subscribe to
        ''' FPLUpdate instances.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    End Class


End Namespace
Namespace FPLM

    Partial Public Class Line
        Implements System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' Same event declaration for Line.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    End Class

End Namespace
