' Defines the data shapes and the client proxy for a SOAP flight-plan service. FPLColumn,
' FollowOnMsg and QueryResultFM_Flight are property bags, QueryResult holds status text common to
' replies, and QueryResultFM extends it with arrays of flight rows and follow-on records. The
' fplm_v10Soap interface lists five operations, and fplm_v10SoapClient passes each call unchanged
' to its WCF channel. The contract uses XmlSerializer formatting, so the XML attributes on the
' data classes fix element names, namespace and order on the wire. Every setter stores its value
' and then raises PropertyChanged, and the client keeps no state between calls.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace FPLM
    
    ''' <summary>
    ''' FPLColumn holds the settings for one column: name, tool tip, title, type text and width.
    ''' XmlType puts its elements in the service's namespace. DebuggerStepThrough makes the debugger
    ''' step over these accessors, so breakpoints inside them are the only way to stop here.
    ''' DesignerCategory "code" makes the IDE open the file in code view rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://flightplans.example/")>  _
    Public Class FPLColumn
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each backing field is read and written only by its matching property. Assigning a field
        ''' directly from new code in this class would skip the PropertyChanged notification.
        ''' </summary>
        Private columnNameField As String
        
        Private columnToolTipField As String
        
        Private columnTitleField As String
        
        Private columnTypeField As String
        
        ''' <summary>
        ''' ColumnWidth is an Integer. A reply without a ColumnWidth element leaves it at 0, which
        ''' cannot be told apart from a width that was explicitly zero.
        ''' </summary>
        Private columnWidthField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ColumnName() As String
            Get
                Return Me.columnNameField
            End Get
            Set
                ' The value is stored before the event fires, so a handler that reads ColumnName
                ' inside the event already sees the new text. There is no equality check:
                ' assigning the same string again still raises the event.
                Me.columnNameField = value
                ' The literal must match the property name exactly, because listeners compare it
                ' against property names. If the property is renamed and this string is not,
                ' updates stop with no error.
                Me.RaisePropertyChanged("ColumnName")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ColumnToolTip() As String
            Get
                Return Me.columnToolTipField
            End Get
            Set
                ' The setter does no validation. Nothing, an empty string or any other text is
                ' stored as given. When serialized, a property holding Nothing is left out of the
                ' XML.
                Me.columnToolTipField = value
                Me.RaisePropertyChanged("ColumnToolTip")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ColumnTitle() As String
            Get
                Return Me.columnTitleField
            End Get
            Set
                Me.columnTitleField = value
                Me.RaisePropertyChanged("ColumnTitle")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ColumnType() As String
            Get
                ' Order 3 makes ColumnType the fourth child element, after ColumnName,
                ' ColumnToolTip and ColumnTitle. XmlSerializer writes the elements in Order
                ' sequence, so renumbering them changes the message layout. Once one member of a
                ' type carries Order, every serialized member must carry it, or the serializer
                ' throws when it builds the mapping.
                Return Me.columnTypeField
            End Get
            Set
                Me.columnTypeField = value
                Me.RaisePropertyChanged("ColumnType")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ColumnWidth() As Integer
            Get
                Return Me.columnWidthField
            End Get
            Set
                ' Negative or oversized widths are stored unchanged. Any range checking is left to
                ' whatever consumes ColumnWidth.
                Me.columnWidthField = value
                Me.RaisePropertyChanged("ColumnWidth")
            End Set
        End Property
        
        ''' <summary>
        ''' Because this is a VB event, RaiseEvent does nothing when no handler is attached, so no
        ''' null check is needed. Only code in this class can raise it, which is why
        ''' RaisePropertyChanged wraps it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter calls this with its own property name, and Me is the sender. It is
        ''' Protected so a subclass can raise the event, which VB does not let a subclass do with
        ''' RaiseEvent directly.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://flightplans.example/")>  _
    Public Class FollowOnMsg
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' FollowOnMsg is one follow-on record: a plan time, departure and destination codes with
        ''' their names, a message type, a callsign and a send date. FPLTime is a Date, which is a
        ''' value type. If the element is missing, the field stays at Date.MinValue (1 January 0001)
        ''' and nothing marks it as absent.
        ''' </summary>
        Private fPLTimeField As Date
        
        ''' <summary>
        ''' ADEP_Name and ADES_Name are separate from the ADEP and ADES codes. Setting a code does
        ''' not update or check its name, and the reverse is also true.
        ''' </summary>
        Private aDEP_NameField As String
        
        Private aDES_NameField As String
        
        ''' <summary>
        ''' The declaration order here differs from the wire order: ADES is element 3 and ADEP is
        ''' element 4. Order, not the sequence of declarations, decides how they are written.
        ''' </summary>
        Private aDESField As String
        
        Private aDEPField As String
        
        Private msgTypeField As String
        
        Private callsignField As String
        
        ''' <summary>
        ''' SendDate has the same Date.MinValue default as FPLTime when the element is absent.
        ''' </summary>
        Private sendDateField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property FPLTime() As Date
            Get
                Return Me.fPLTimeField
            End Get
            Set
                ' The Kind of the assigned Date is kept. XmlSerializer writes a Utc value with a Z
                ' suffix, a Local one with its offset and an Unspecified one with no zone at all.
                ' How the receiver reads FPLTime therefore depends on how the caller built the
                ' value.
                Me.fPLTimeField = value
                Me.RaisePropertyChanged("FPLTime")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ADEP_Name() As String
            Get
                Return Me.aDEP_NameField
            End Get
            Set
                Me.aDEP_NameField = value
                Me.RaisePropertyChanged("ADEP_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ADES_Name() As String
            Get
                Return Me.aDES_NameField
            End Get
            Set
                Me.aDES_NameField = value
                Me.RaisePropertyChanged("ADES_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ADES() As String
            Get
                Return Me.aDESField
            End Get
            Set
                ' Like every setter here, this raises only its own name. Setting ADES leaves
                ' ADES_Name unchanged, and no notification for ADES_Name is sent.
                Me.aDESField = value
                Me.RaisePropertyChanged("ADES")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ADEP() As String
            Get
                Return Me.aDEPField
            End Get
            Set
                Me.aDEPField = value
                Me.RaisePropertyChanged("ADEP")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property MsgType() As String
            Get
                Return Me.msgTypeField
            End Get
            Set
                Me.msgTypeField = value
                ' MsgType is free text. No set of allowed values is enforced on this side.
                Me.RaisePropertyChanged("MsgType")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Callsign() As String
            Get
                Return Me.callsignField
            End Get
            Set
                Me.callsignField = value
                Me.RaisePropertyChanged("Callsign")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property SendDate() As Date
            Get
                ' SendDate is element 7, the last child written inside a FollowOnMsg element.
                Return Me.sendDateField
            End Get
            Set
                Me.sendDateField = value
                Me.RaisePropertyChanged("SendDate")
            End Set
        End Property
        
        ''' <summary>
        ''' Each data class declares its own event and helper instead of inheriting them. Any change
        ''' to how notification works has to be repeated in FPLColumn, FollowOnMsg,
        ''' QueryResultFM_Flight and QueryResult.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://flightplans.example/")>  _
    Public Class QueryResultFM_Flight
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' QueryResultFM_Flight is one row of a query reply. It holds identifiers, operator and
        ''' aircraft details, aerodromes with names and countries, Boolean flags, seven Date times,
        ''' route data and remarks. That is 51 properties, written as elements 0 through 50 in Order
        ''' sequence. Eintrag comes first and Endurance comes last.
        ''' </summary>
        Private eintragField As String
        
        Private iFPLIdField As String
        
        Private aircraftIDField As String
        
        Private flightNumberField As String
        
        Private callsignField As String
        
        Private registrationField As String
        
        ''' <summary>
        ''' NumberOfAircraft is an Integer. If the element is missing it reads as 0, not 1, so any
        ''' code that divides by it or loops over it meets zero.
        ''' </summary>
        Private numberOfAircraftField As Integer
        
        Private aircraftOperatorField As String
        
        Private aircraftOperator_NameField As String
        
        Private aircraftOperator_CountryField As String
        
        Private aircraftTypeField As String
        
        Private aircraftType_NameField As String
        
        Private wTCField As String
        
        Private equipmentCapabilityAndStatusField As String
        
        Private surveillanceEquipmentField As String
        
        Private flightTypeField As String
        
        Private flightRulesField As String
        
        ''' <summary>
        ''' ExemptFlight is a Boolean. An absent element and an explicit false both leave it False.
        ''' </summary>
        Private exemptFlightField As Boolean
        
        Private suspensionStatusField As String
        
        Private departureField As String
        
        Private departure_NameField As String
        
        Private departure_CountryField As String
        
        Private destinationField As String
        
        Private destination_NameField As String
        
        Private destination_CountryField As String
        
        Private alternate1Field As String
        
        Private alternate1_NameField As String
        
        Private alternate2Field As String
        
        Private alternate2_NameField As String
        
        Private diversionAerodromeField As String
        
        Private diversionAerodrome_NameField As String
        
        ''' <summary>
        ''' BPOL and Customs follow the same rule as ExemptFlight: False when the element is
        ''' missing.
        ''' </summary>
        Private bPOLField As Boolean
        
        Private customsField As Boolean
        
        ''' <summary>
        ''' The seven Date fields from EOBT to ATA each start at Date.MinValue. A time the reply did
        ''' not include shows up as 1 January 0001, not as Nothing, because Date cannot be Nothing.
        ''' </summary>
        Private eOBTField As Date
        
        Private eTOTField As Date
        
        Private cTOTField As Date
        
        Private aTOTField As Date
        
        Private eTAField As Date
        
        Private cTAField As Date
        
        Private aTAField As Date
        
        Private slotReasonField As String
        
        Private slotRegulationField As String
        
        Private iCAORouteField As String
        
        ''' <summary>
        ''' RouteLength is a plain Integer that defaults to 0. No unit is attached or checked here.
        ''' </summary>
        Private routeLengthField As Integer
        
        Private statusField As String
        
        ''' <summary>
        ''' This field is a String, even though it shares its name with the FollowOnMsg class.
        ''' Inside this class, the name FollowOnMsg refers to the property, and the follow-on
        ''' records themselves arrive in QueryResultFM.FollowOnMessages.
        ''' </summary>
        Private followOnMsgField As String
        
        Private crewContactField As String
        
        Private otherRMKField As String
        
        Private pOBField As Integer
        
        Private pICField As String
        
        ''' <summary>
        ''' Endurance is the last field and is element 50. It is an Integer that defaults to 0 when
        ''' the element is absent.
        ''' </summary>
        Private enduranceField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Eintrag() As String
            Get
                Return Me.eintragField
            End Get
            Set
                ' Setting Eintrag raises only "Eintrag". No other row property is touched, and no
                ' row-level summary event exists.
                Me.eintragField = value
                Me.RaisePropertyChanged("Eintrag")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IFPLId() As String
            Get
                Return Me.iFPLIdField
            End Get
            Set
                ' IFPLId is stored as text and is not parsed or checked. Leading zeros or spaces
                ' in the reply are kept exactly as received.
                Me.iFPLIdField = value
                Me.RaisePropertyChanged("IFPLId")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AircraftID() As String
            Get
                Return Me.aircraftIDField
            End Get
            Set
                Me.aircraftIDField = value
                Me.RaisePropertyChanged("AircraftID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property FlightNumber() As String
            Get
                Return Me.flightNumberField
            End Get
            Set
                Me.flightNumberField = value
                Me.RaisePropertyChanged("FlightNumber")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Callsign() As String
            Get
                Return Me.callsignField
            End Get
            Set
                Me.callsignField = value
                Me.RaisePropertyChanged("Callsign")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Registration() As String
            Get
                Return Me.registrationField
            End Get
            Set
                Me.registrationField = value
                Me.RaisePropertyChanged("Registration")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property NumberOfAircraft() As Integer
            Get
                Return Me.numberOfAircraftField
            End Get
            Set
                ' Assigning a value raises PropertyChanged even when it equals the current value.
                ' Code that copies whole rows therefore produces one event for every property it
                ' writes.
                Me.numberOfAircraftField = value
                Me.RaisePropertyChanged("NumberOfAircraft")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property AircraftOperator() As String
            Get
                Return Me.aircraftOperatorField
            End Get
            Set
                Me.aircraftOperatorField = value
                Me.RaisePropertyChanged("AircraftOperator")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property AircraftOperator_Name() As String
            Get
                Return Me.aircraftOperator_NameField
            End Get
            Set
                Me.aircraftOperator_NameField = value
                Me.RaisePropertyChanged("AircraftOperator_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property AircraftOperator_Country() As String
            Get
                Return Me.aircraftOperator_CountryField
            End Get
            Set
                Me.aircraftOperator_CountryField = value
                Me.RaisePropertyChanged("AircraftOperator_Country")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property AircraftType() As String
            Get
                Return Me.aircraftTypeField
            End Get
            Set
                Me.aircraftTypeField = value
                Me.RaisePropertyChanged("AircraftType")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property AircraftType_Name() As String
            Get
                Return Me.aircraftType_NameField
            End Get
            Set
                Me.aircraftType_NameField = value
                Me.RaisePropertyChanged("AircraftType_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property WTC() As String
            Get
                Return Me.wTCField
            End Get
            Set
                Me.wTCField = value
                Me.RaisePropertyChanged("WTC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property EquipmentCapabilityAndStatus() As String
            Get
                Return Me.equipmentCapabilityAndStatusField
            End Get
            Set
                Me.equipmentCapabilityAndStatusField = value
                Me.RaisePropertyChanged("EquipmentCapabilityAndStatus")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property SurveillanceEquipment() As String
            Get
                Return Me.surveillanceEquipmentField
            End Get
            Set
                Me.surveillanceEquipmentField = value
                Me.RaisePropertyChanged("SurveillanceEquipment")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property FlightType() As String
            Get
                Return Me.flightTypeField
            End Get
            Set
                Me.flightTypeField = value
                Me.RaisePropertyChanged("FlightType")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property FlightRules() As String
            Get
                Return Me.flightRulesField
            End Get
            Set
                Me.flightRulesField = value
                Me.RaisePropertyChanged("FlightRules")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property ExemptFlight() As Boolean
            Get
                Return Me.exemptFlightField
            End Get
            Set
                ' Toggling ExemptFlight raises "ExemptFlight" only. No other flag is recalculated.
                Me.exemptFlightField = value
                Me.RaisePropertyChanged("ExemptFlight")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property SuspensionStatus() As String
            Get
                Return Me.suspensionStatusField
            End Get
            Set
                Me.suspensionStatusField = value
                Me.RaisePropertyChanged("SuspensionStatus")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property Departure() As String
            Get
                Return Me.departureField
            End Get
            Set
                ' Departure, Departure_Name and Departure_Country are independent fields. Updating
                ' the code does not refresh the name or the country.
                Me.departureField = value
                Me.RaisePropertyChanged("Departure")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property Departure_Name() As String
            Get
                Return Me.departure_NameField
            End Get
            Set
                Me.departure_NameField = value
                Me.RaisePropertyChanged("Departure_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property Departure_Country() As String
            Get
                Return Me.departure_CountryField
            End Get
            Set
                Me.departure_CountryField = value
                Me.RaisePropertyChanged("Departure_Country")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property Destination() As String
            Get
                Return Me.destinationField
            End Get
            Set
                Me.destinationField = value
                Me.RaisePropertyChanged("Destination")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property Destination_Name() As String
            Get
                Return Me.destination_NameField
            End Get
            Set
                Me.destination_NameField = value
                Me.RaisePropertyChanged("Destination_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property Destination_Country() As String
            Get
                Return Me.destination_CountryField
            End Get
            Set
                Me.destination_CountryField = value
                Me.RaisePropertyChanged("Destination_Country")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property Alternate1() As String
            Get
                Return Me.alternate1Field
            End Get
            Set
                Me.alternate1Field = value
                Me.RaisePropertyChanged("Alternate1")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=26)>  _
        Public Property Alternate1_Name() As String
            Get
                Return Me.alternate1_NameField
            End Get
            Set
                Me.alternate1_NameField = value
                Me.RaisePropertyChanged("Alternate1_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=27)>  _
        Public Property Alternate2() As String
            Get
                Return Me.alternate2Field
            End Get
            Set
                Me.alternate2Field = value
                Me.RaisePropertyChanged("Alternate2")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=28)>  _
        Public Property Alternate2_Name() As String
            Get
                Return Me.alternate2_NameField
            End Get
            Set
                Me.alternate2_NameField = value
                Me.RaisePropertyChanged("Alternate2_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=29)>  _
        Public Property DiversionAerodrome() As String
            Get
                Return Me.diversionAerodromeField
            End Get
            Set
                Me.diversionAerodromeField = value
                Me.RaisePropertyChanged("DiversionAerodrome")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=30)>  _
        Public Property DiversionAerodrome_Name() As String
            Get
                Return Me.diversionAerodrome_NameField
            End Get
            Set
                Me.diversionAerodrome_NameField = value
                Me.RaisePropertyChanged("DiversionAerodrome_Name")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=31)>  _
        Public Property BPOL() As Boolean
            Get
                Return Me.bPOLField
            End Get
            Set
                Me.bPOLField = value
                Me.RaisePropertyChanged("BPOL")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=32)>  _
        Public Property Customs() As Boolean
            Get
                Return Me.customsField
            End Get
            Set
                Me.customsField = value
                Me.RaisePropertyChanged("Customs")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=33)>  _
        Public Property EOBT() As Date
            Get
                Return Me.eOBTField
            End Get
            Set
                ' Setting EOBT raises only its own notification. ETOT, CTOT and the other times
                ' are not derived from it here, so they do not change along with it.
                Me.eOBTField = value
                Me.RaisePropertyChanged("EOBT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=34)>  _
        Public Property ETOT() As Date
            Get
                Return Me.eTOTField
            End Get
            Set
                Me.eTOTField = value
                Me.RaisePropertyChanged("ETOT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=35)>  _
        Public Property CTOT() As Date
            Get
                Return Me.cTOTField
            End Get
            Set
                Me.cTOTField = value
                Me.RaisePropertyChanged("CTOT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=36)>  _
        Public Property ATOT() As Date
            Get
                Return Me.aTOTField
            End Get
            Set
                Me.aTOTField = value
                Me.RaisePropertyChanged("ATOT")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=37)>  _
        Public Property ETA() As Date
            Get
                Return Me.eTAField
            End Get
            Set
                Me.eTAField = value
                Me.RaisePropertyChanged("ETA")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=38)>  _
        Public Property CTA() As Date
            Get
                Return Me.cTAField
            End Get
            Set
                Me.cTAField = value
                Me.RaisePropertyChanged("CTA")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=39)>  _
        Public Property ATA() As Date
            Get
                Return Me.aTAField
            End Get
            Set
                Me.aTAField = value
                Me.RaisePropertyChanged("ATA")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=40)>  _
        Public Property SlotReason() As String
            Get
                Return Me.slotReasonField
            End Get
            Set
                Me.slotReasonField = value
                Me.RaisePropertyChanged("SlotReason")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=41)>  _
        Public Property SlotRegulation() As String
            Get
                Return Me.slotRegulationField
            End Get
            Set
                Me.slotRegulationField = value
                Me.RaisePropertyChanged("SlotRegulation")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=42)>  _
        Public Property ICAORoute() As String
            Get
                Return Me.iCAORouteField
            End Get
            Set
                ' ICAORoute is stored exactly as text. RouteLength is not recalculated when the
                ' route changes.
                Me.iCAORouteField = value
                Me.RaisePropertyChanged("ICAORoute")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=43)>  _
        Public Property RouteLength() As Integer
            Get
                Return Me.routeLengthField
            End Get
            Set
                Me.routeLengthField = value
                Me.RaisePropertyChanged("RouteLength")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=44)>  _
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=45)>  _
        Public Property FollowOnMsg() As String
            Get
                Return Me.followOnMsgField
            End Get
            Set
                ' This setter raises "FollowOnMsg", the property name. It has nothing to do with
                ' the FollowOnMsg class.
                Me.followOnMsgField = value
                Me.RaisePropertyChanged("FollowOnMsg")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=46)>  _
        Public Property CrewContact() As String
            Get
                Return Me.crewContactField
            End Get
            Set
                Me.crewContactField = value
                Me.RaisePropertyChanged("CrewContact")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=47)>  _
        Public Property OtherRMK() As String
            Get
                Return Me.otherRMKField
            End Get
            Set
                Me.otherRMKField = value
                Me.RaisePropertyChanged("OtherRMK")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=48)>  _
        Public Property POB() As Integer
            Get
                Return Me.pOBField
            End Get
            Set
                ' POB is an Integer with no range check. Negative counts are stored as given.
                Me.pOBField = value
                Me.RaisePropertyChanged("POB")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=49)>  _
        Public Property PIC() As String
            Get
                Return Me.pICField
            End Get
            Set
                Me.pICField = value
                Me.RaisePropertyChanged("PIC")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=50)>  _
        Public Property Endurance() As Integer
            Get
                Return Me.enduranceField
            End Get
            Set
                ' Endurance is the final setter of the row. Like the others, it stores the value
                ' first and then notifies.
                Me.enduranceField = value
                Me.RaisePropertyChanged("Endurance")
            End Set
        End Property
        
        ''' <summary>
        ''' This event belongs to each flight row. A handler that watches many rows can tell them
        ''' apart from the sender argument passed in by RaisePropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This has the same body as the helpers in FPLColumn and FollowOnMsg: it builds a new
        ''' PropertyChangedEventArgs for each call.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://flightplans.example/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(QueryResultFM))>  _
    Public MustInherit Class QueryResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' QueryResult is MustInherit, so it cannot be created directly. XmlInclude registers
        ''' QueryResultFM, which lets the serializer write and read an xsi:type naming that subclass
        ''' wherever a QueryResult is expected. Renaming QueryResultFM changes that type name in the
        ''' XML.
        ''' </summary>
        Private returnCodeField As String
        
        ''' <summary>
        ''' ErrorMessage is plain text next to ReturnCode. Nothing here connects the two or checks
        ''' them against each other.
        ''' </summary>
        Private errorMessageField As String
        
        ''' <summary>
        ''' NewLastUpdate is a String, while the dLastUpdate parameter of QueryFM_List is a Date.
        ''' Any code that passes one into the other has to convert it, and the text must parse under
        ''' whatever culture that conversion uses.
        ''' </summary>
        Private newLastUpdateField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ReturnCode() As String
            Get
                Return Me.returnCodeField
            End Get
            Set
                ' The base class setters notify in the same way as the data classes: store the
                ' value, then raise the event with the property name.
                Me.returnCodeField = value
                Me.RaisePropertyChanged("ReturnCode")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
                Me.RaisePropertyChanged("ErrorMessage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property NewLastUpdate() As String
            Get
                Return Me.newLastUpdateField
            End Get
            Set
                Me.newLastUpdateField = value
                Me.RaisePropertyChanged("NewLastUpdate")
            End Set
        End Property
        
        ''' <summary>
        ''' QueryResultFM inherits this event and its INotifyPropertyChanged implementation, and it
        ''' declares none of its own. Both base and derived properties therefore reach listeners
        ''' through this one event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected is what lets QueryResultFM's setters raise notifications. VB does not allow
        ''' RaiseEvent on an inherited event, so subclasses must go through this method.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://flightplans.example/")>  _
    Public Class QueryResultFM
        Inherits QueryResult
        
        ''' <summary>
        ''' Base members come first on the wire. A QueryResultFM element holds ReturnCode,
        ''' ErrorMessage and NewLastUpdate, then Flights, then FollowOnMessages. The Order values
        ''' here start again at 0 because they rank members only within this class.
        ''' </summary>
        Private flightsField() As QueryResultFM_Flight
        
        ''' <summary>
        ''' FollowOnMessages is an array of the FollowOnMsg class, unlike the String property of the
        ''' same name on each flight row.
        ''' </summary>
        Private followOnMessagesField() As FollowOnMsg
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property Flights() As QueryResultFM_Flight()
            Get
                ' The getter returns the stored array, not a copy. Replacing one element in place
                ' raises no "Flights" notification, and a row raises only its own property events.
                Return Me.flightsField
            End Get
            Set
                ' XmlArray wraps the rows in a Flights element. Each row element is named after
                ' its type, QueryResultFM_Flight, by default, so renaming that class renames the
                ' row elements. A reply without Flights leaves the property as Nothing, which
                ' callers have to check before looping.
                Me.flightsField = value
                Me.RaisePropertyChanged("Flights")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1)>  _
        Public Property FollowOnMessages() As FollowOnMsg()
            Get
                Return Me.followOnMessagesField
            End Get
            Set
                ' The same wrapping applies here: a FollowOnMessages element with one FollowOnMsg
                ' child per record. Nothing means the element was absent, which is different from
                ' an empty array.
                Me.followOnMessagesField = value
                Me.RaisePropertyChanged("FollowOnMessages")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="https://flightplans.example/", ConfigurationName:="FPLM.fplm_v10Soap")>  _
    Public Interface fplm_v10Soap
        
        ''' <summary>
        ''' Action sets the SOAP action header sent with this request, and ReplyAction "*" accepts a
        ''' reply carrying any action. XmlSerializerFormat makes WCF use XmlSerializer, which is why
        ''' the XML attributes above shape these messages. SupportFaults lets SOAP faults be read
        ''' with the same serializer. An endpoint's contract setting must name "FPLM.fplm_v10Soap",
        ''' the ConfigurationName.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://flightplans.example/InitializeRequest", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InitializeRequest(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cVersion As String) As FPLM_Client.FPLM.InitializeReply
        
        ''' <summary>
        ''' The twelve parameters are sent in the order listed, each as an element named after its
        ''' parameter. Renaming or reordering them changes what the service receives. dFPLTime and
        ''' dDOF are serialized according to their Date Kind.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://flightplans.example/FollowOnMessage", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FollowOnMessage(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cMsgType As String, ByVal cCallsign As String, ByVal cDeparture As String, ByVal cDeparture_Name As String, ByVal cDestination As String, ByVal cDestination_Name As String, ByVal dFPLTime As Date, ByVal dDOF As Date, ByVal cIFPLId As String, ByVal cConfirmationCode As String) As Boolean
        
        ''' <summary>
        ''' ErrorProtocol returns nothing, but it is not marked IsOneWay. It is therefore still
        ''' request-reply: the caller waits for the reply, and faults come back as exceptions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://flightplans.example/ErrorProtocol", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Sub ErrorProtocol(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cMessage As String)
        
        ''' <summary>
        ''' Both the parameter and its value are sent as strings. Any typing of cValue is left to
        ''' the service, and the Boolean result is whatever the service returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://flightplans.example/SetUserParameter", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetUserParameter(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cParameter As String, ByVal cValue As String) As Boolean
        
        ''' <summary>
        ''' The reply is deserialized as a QueryResultFM. Its Flights and FollowOnMessages may be
        ''' Nothing when the reply omits them. dLastUpdate is written with a Z suffix, an offset or
        ''' no zone, depending on its Kind.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://flightplans.example/QueryFM_List", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryFM_List(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal dLastUpdate As Date, ByVal bRequestFollowOn As Boolean) As FPLM_Client.FPLM.QueryResultFM
    End Interface
    
    ''' <summary>
    ''' fplm_v10SoapClient hands each argument unchanged to the channel and returns the channel's
    ''' result. Communication, timeout and fault exceptions reach the caller as they are, and
    ''' ClientBase opens the channel on first use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class fplm_v10SoapClient
        Inherits System.ServiceModel.ClientBase(Of FPLM_Client.FPLM.fplm_v10Soap)
        Implements FPLM_Client.FPLM.fplm_v10Soap
        
        ''' <summary>
        ''' This loads the endpoint for contract "FPLM.fplm_v10Soap" from configuration. It throws
        ''' if no such endpoint exists, or if several exist and none was named.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' This picks the configured endpoint with the given name, which is needed when more than
        ''' one endpoint serves this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The binding comes from the named configuration entry, but the address is replaced. The
        ''' string must be an absolute URI, or building the EndpointAddress throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This is the same as the string overload, but the caller builds the EndpointAddress and
        ''' can attach identity or headers to it.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' No configuration file is read. The binding and the address come entirely from the
        ''' caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function InitializeRequest(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cVersion As String) As FPLM_Client.FPLM.InitializeReply Implements FPLM_Client.FPLM.fplm_v10Soap.InitializeRequest
            ' Channel is created from the endpoint on first access. Every operation below uses
            ' that same channel for the life of this client.
            Return MyBase.Channel.InitializeRequest(cLicenseKey, cWorkstationKey, cVersion)
        End Function
        
        Public Function FollowOnMessage(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cMsgType As String, ByVal cCallsign As String, ByVal cDeparture As String, ByVal cDeparture_Name As String, ByVal cDestination As String, ByVal cDestination_Name As String, ByVal dFPLTime As Date, ByVal dDOF As Date, ByVal cIFPLId As String, ByVal cConfirmationCode As String) As Boolean Implements FPLM_Client.FPLM.fplm_v10Soap.FollowOnMessage
            ' The arguments go through in the same order as the contract. A swapped pair, such as
            ' cDeparture and cDestination, would not be caught here because both are strings.
            Return MyBase.Channel.FollowOnMessage(cLicenseKey, cWorkstationKey, cMsgType, cCallsign, cDeparture, cDeparture_Name, cDestination, cDestination_Name, dFPLTime, dDOF, cIFPLId, cConfirmationCode)
        End Function
        
        Public Sub ErrorProtocol(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cMessage As String) Implements FPLM_Client.FPLM.fplm_v10Soap.ErrorProtocol
            ' This blocks until the service replies, even though nothing is returned, because the
            ' operation is request-reply.
            MyBase.Channel.ErrorProtocol(cLicenseKey, cWorkstationKey, cMessage)
        End Sub
        
        Public Function SetUserParameter(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal cParameter As String, ByVal cValue As String) As Boolean Implements FPLM_Client.FPLM.fplm_v10Soap.SetUserParameter
            ' The Boolean is returned unchanged, so the meaning of false rests with the service.
            Return MyBase.Channel.SetUserParameter(cLicenseKey, cWorkstationKey, cParameter, cValue)
        End Function
        
        Public Function QueryFM_List(ByVal cLicenseKey As String, ByVal cWorkstationKey As String, ByVal dLastUpdate As Date, ByVal bRequestFollowOn As Boolean) As FPLM_Client.FPLM.QueryResultFM Implements FPLM_Client.FPLM.fplm_v10Soap.QueryFM_List
            ' If a call fails with a communication error rather than a SOAP fault, the channel
            ' becomes Faulted. Later calls on the same instance fail and Close throws, so such an
            ' instance must be aborted and a new one created.
            Return MyBase.Channel.QueryFM_List(cLicenseKey, cWorkstationKey, dLastUpdate, bRequestFollowOn)
        End Function
    End Class
End Namespace
