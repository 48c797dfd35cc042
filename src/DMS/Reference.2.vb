Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DMS

    ''' <summary>
    ''' Proxy type generated from the service description. XmlSerializer reads and writes it only
    ''' through its public read/write properties, never the private fields. Each property name
    ''' becomes the XML element name, and the XmlType namespace must match the service schema. An
    ''' element in another namespace or under another name is skipped on reading, and its property
    ''' keeps its default value. Hand edits here are overwritten when the web reference is
    ''' regenerated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DamageEstimateWCDTO
        Inherits WCDTOBaseOfInt32

        ''' <summary>
        ''' These fields are only backing storage. SerializableAttribute makes binary serialization
        ''' use their names, while XML uses the property names. Renaming one side does not rename
        ''' the other.
        ''' </summary>
        Private invoiceIdField As Integer

        Private creationDateField As Date

        Private typeField As DamageEstimateTypes

        Private detailField() As DamageEstimateDetailWCDTO

        Private inconveniencesField() As InconvenienceWCDTO

        Private bodyShopLabourRATECODEField As String

        Private mechanicalLabourRATECODEField As String

        Private timeSRField As Double

        Private timeLAField As Double

        Private timeVEField As Double

        Private timeMEField As Double

        Private supplementPercField As Double

        Private supplementValueField As Double

        Private finishingPercField As Double

        Private finishingValueField As Double

        Private finishingMaxValueField As Double

        Private completionField As Double

        Private bicolorField As Double

        Private timeVEAggField As Double

        Private timeVETotalField As Double

        Private bodyShopLabourTimeField As Double

        Private bodyShopLabourHourCostField As Decimal

        Private bodyShopLabourAmountField As Decimal

        Private bodyShopLabourVatAmountField As Decimal

        Private mechanicalLabourTimeField As Double

        Private mechanicalHourCostField As Decimal

        Private mechanicalLabourAmountField As Decimal

        Private mechanicalLabourVatAmountField As Decimal

        Private agreementsIsSettedField As Boolean

        Private labourVatPercField As Double

        Private materialHourAmountUpTo15hField As Decimal

        Private materialHourAmountUpper15hField As Decimal

        Private materialHourAutoSwitchField As Boolean

        Private materialHourAmountRifField As Decimal

        Private materialAutomaticCalculateField As Boolean

        Private materialAmountField As Decimal

        Private materialVatPercField As Double

        Private materialVatAmountField As Decimal

        Private garbageDisposalRifAmountField As Decimal

        Private garbageDisposalPercField As Double

        Private garbageDisposalMaxField As Decimal

        Private garbageDisposalAmountField As Decimal

        Private garbageDisposalVatPercField As Double

        Private garbageDisposalVatAmountField As Decimal

        Private partsAmountField As Decimal

        Private partsVatAmountField As Decimal

        Private variousAmountField As Decimal

        Private labourAmountField As Decimal

        Private totalAmountField As Decimal

        Private totalVatAmountField As Decimal

        Private globalAmountField As Decimal

        Private notesField As String

        Private authorizationNumberField As String

        Private statusField As DossierStatus

        Private statusChangedField As System.Nullable(Of Date)

        Private tempoDimeField As Double

        Private costoDimeField As Decimal

        Private ancoraggioDimeField As Integer

        ''' <summary>
        ''' A value type with no Nullable wrapper is always written. An unset InvoiceId goes out as
        ''' 0, so the receiver cannot tell "not set" from zero.
        ''' </summary>
        Public Property InvoiceId() As Integer
            Get
                Return Me.invoiceIdField
            End Get
            Set
                Me.invoiceIdField = value
            End Set
        End Property

        ''' <summary>
        ''' CreationDate is always written, as xs:dateTime. An unset value is Date.MinValue. The
        ''' value's Kind decides whether a time-zone offset is appended.
        ''' </summary>
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property

        Public Property Type() As DamageEstimateTypes
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing array leaves the element out. An empty array writes an empty wrapper element.
        ''' When the wrapper is absent on reading, the property stays Nothing, so callers must test
        ''' for Nothing before iterating. Items keep their array order on the wire.
        ''' </summary>
        Public Property Detail() As DamageEstimateDetailWCDTO()
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
            End Set
        End Property

        ''' <summary>
        ''' Same array rules as Detail. Nothing and an empty array produce different XML.
        ''' </summary>
        Public Property Inconveniences() As InconvenienceWCDTO()
            Get
                Return Me.inconveniencesField
            End Get
            Set
                Me.inconveniencesField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing string is omitted. An empty string is written as an empty element and reads
        ''' back as an empty string, not Nothing.
        ''' </summary>
        Public Property BodyShopLabourRATECODE() As String
            Get
                Return Me.bodyShopLabourRATECODEField
            End Get
            Set
                Me.bodyShopLabourRATECODEField = value
            End Set
        End Property

        Public Property MechanicalLabourRATECODE() As String
            Get
                Return Me.mechanicalLabourRATECODEField
            End Get
            Set
                Me.mechanicalLabourRATECODEField = value
            End Set
        End Property

        ''' <summary>
        ''' Times and percentages are Double (xs:double), while money is Decimal (xs:decimal).
        ''' Swapping a property between the two changes the schema type and the rounding: 0.1 has no
        ''' exact Double form but is exact as Decimal.
        ''' </summary>
        Public Property TimeSR() As Double
            Get
                Return Me.timeSRField
            End Get
            Set
                Me.timeSRField = value
            End Set
        End Property

        Public Property TimeLA() As Double
            Get
                Return Me.timeLAField
            End Get
            Set
                Me.timeLAField = value
            End Set
        End Property

        Public Property TimeVE() As Double
            Get
                Return Me.timeVEField
            End Get
            Set
                Me.timeVEField = value
            End Set
        End Property

        Public Property TimeME() As Double
            Get
                Return Me.timeMEField
            End Get
            Set
                Me.timeMEField = value
            End Set
        End Property

        Public Property SupplementPerc() As Double
            Get
                Return Me.supplementPercField
            End Get
            Set
                Me.supplementPercField = value
            End Set
        End Property

        Public Property SupplementValue() As Double
            Get
                Return Me.supplementValueField
            End Get
            Set
                Me.supplementValueField = value
            End Set
        End Property

        Public Property FinishingPerc() As Double
            Get
                Return Me.finishingPercField
            End Get
            Set
                Me.finishingPercField = value
            End Set
        End Property

        Public Property FinishingValue() As Double
            Get
                Return Me.finishingValueField
            End Get
            Set
                Me.finishingValueField = value
            End Set
        End Property

        Public Property FinishingMaxValue() As Double
            Get
                Return Me.finishingMaxValueField
            End Get
            Set
                Me.finishingMaxValueField = value
            End Set
        End Property

        Public Property Completion() As Double
            Get
                Return Me.completionField
            End Get
            Set
                Me.completionField = value
            End Set
        End Property

        Public Property Bicolor() As Double
            Get
                Return Me.bicolorField
            End Get
            Set
                Me.bicolorField = value
            End Set
        End Property

        Public Property TimeVEAgg() As Double
            Get
                Return Me.timeVEAggField
            End Get
            Set
                Me.timeVEAggField = value
            End Set
        End Property

        Public Property TimeVETotal() As Double
            Get
                Return Me.timeVETotalField
            End Get
            Set
                Me.timeVETotalField = value
            End Set
        End Property

        Public Property BodyShopLabourTime() As Double
            Get
                Return Me.bodyShopLabourTimeField
            End Get
            Set
                Me.bodyShopLabourTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Money fields are Decimal, so amounts cross the wire without binary rounding.
        ''' </summary>
        Public Property BodyShopLabourHourCost() As Decimal
            Get
                Return Me.bodyShopLabourHourCostField
            End Get
            Set
                Me.bodyShopLabourHourCostField = value
            End Set
        End Property

        Public Property BodyShopLabourAmount() As Decimal
            Get
                Return Me.bodyShopLabourAmountField
            End Get
            Set
                Me.bodyShopLabourAmountField = value
            End Set
        End Property

        Public Property BodyShopLabourVatAmount() As Decimal
            Get
                Return Me.bodyShopLabourVatAmountField
            End Get
            Set
                Me.bodyShopLabourVatAmountField = value
            End Set
        End Property

        Public Property MechanicalLabourTime() As Double
            Get
                Return Me.mechanicalLabourTimeField
            End Get
            Set
                Me.mechanicalLabourTimeField = value
            End Set
        End Property

        Public Property MechanicalHourCost() As Decimal
            Get
                Return Me.mechanicalHourCostField
            End Get
            Set
                Me.mechanicalHourCostField = value
            End Set
        End Property

        Public Property MechanicalLabourAmount() As Decimal
            Get
                Return Me.mechanicalLabourAmountField
            End Get
            Set
                Me.mechanicalLabourAmountField = value
            End Set
        End Property

        Public Property MechanicalLabourVatAmount() As Decimal
            Get
                Return Me.mechanicalLabourVatAmountField
            End Get
            Set
                Me.mechanicalLabourVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is spelled exactly as AgreementsIsSetted. Correcting the spelling would
        ''' stop the service from matching the element.
        ''' </summary>
        Public Property AgreementsIsSetted() As Boolean
            Get
                Return Me.agreementsIsSettedField
            End Get
            Set
                Me.agreementsIsSettedField = value
            End Set
        End Property

        Public Property LabourVatPerc() As Double
            Get
                Return Me.labourVatPercField
            End Get
            Set
                Me.labourVatPercField = value
            End Set
        End Property

        Public Property MaterialHourAmountUpTo15h() As Decimal
            Get
                Return Me.materialHourAmountUpTo15hField
            End Get
            Set
                Me.materialHourAmountUpTo15hField = value
            End Set
        End Property

        Public Property MaterialHourAmountUpper15h() As Decimal
            Get
                Return Me.materialHourAmountUpper15hField
            End Get
            Set
                Me.materialHourAmountUpper15hField = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean switches are always sent. False and "never set" look the same to the receiver.
        ''' </summary>
        Public Property MaterialHourAutoSwitch() As Boolean
            Get
                Return Me.materialHourAutoSwitchField
            End Get
            Set
                Me.materialHourAutoSwitchField = value
            End Set
        End Property

        Public Property MaterialHourAmountRif() As Decimal
            Get
                Return Me.materialHourAmountRifField
            End Get
            Set
                Me.materialHourAmountRifField = value
            End Set
        End Property

        Public Property MaterialAutomaticCalculate() As Boolean
            Get
                Return Me.materialAutomaticCalculateField
            End Get
            Set
                Me.materialAutomaticCalculateField = value
            End Set
        End Property

        Public Property MaterialAmount() As Decimal
            Get
                Return Me.materialAmountField
            End Get
            Set
                Me.materialAmountField = value
            End Set
        End Property

        Public Property MaterialVatPerc() As Double
            Get
                Return Me.materialVatPercField
            End Get
            Set
                Me.materialVatPercField = value
            End Set
        End Property

        Public Property MaterialVatAmount() As Decimal
            Get
                Return Me.materialVatAmountField
            End Get
            Set
                Me.materialVatAmountField = value
            End Set
        End Property

        Public Property GarbageDisposalRifAmount() As Decimal
            Get
                Return Me.garbageDisposalRifAmountField
            End Get
            Set
                Me.garbageDisposalRifAmountField = value
            End Set
        End Property

        Public Property GarbageDisposalPerc() As Double
            Get
                Return Me.garbageDisposalPercField
            End Get
            Set
                Me.garbageDisposalPercField = value
            End Set
        End Property

        Public Property GarbageDisposalMax() As Decimal
            Get
                Return Me.garbageDisposalMaxField
            End Get
            Set
                Me.garbageDisposalMaxField = value
            End Set
        End Property

        Public Property GarbageDisposalAmount() As Decimal
            Get
                Return Me.garbageDisposalAmountField
            End Get
            Set
                Me.garbageDisposalAmountField = value
            End Set
        End Property

        Public Property GarbageDisposalVatPerc() As Double
            Get
                Return Me.garbageDisposalVatPercField
            End Get
            Set
                Me.garbageDisposalVatPercField = value
            End Set
        End Property

        Public Property GarbageDisposalVatAmount() As Decimal
            Get
                Return Me.garbageDisposalVatAmountField
            End Get
            Set
                Me.garbageDisposalVatAmountField = value
            End Set
        End Property

        Public Property PartsAmount() As Decimal
            Get
                Return Me.partsAmountField
            End Get
            Set
                Me.partsAmountField = value
            End Set
        End Property

        Public Property PartsVatAmount() As Decimal
            Get
                Return Me.partsVatAmountField
            End Get
            Set
                Me.partsVatAmountField = value
            End Set
        End Property

        Public Property VariousAmount() As Decimal
            Get
                Return Me.variousAmountField
            End Get
            Set
                Me.variousAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Totals and VAT amounts are plain stored values. Nothing in this type sums Detail rows or
        ''' recomputes them, so the sender must keep them consistent with the rows and rates.
        ''' </summary>
        Public Property LabourAmount() As Decimal
            Get
                Return Me.labourAmountField
            End Get
            Set
                Me.labourAmountField = value
            End Set
        End Property

        Public Property TotalAmount() As Decimal
            Get
                Return Me.totalAmountField
            End Get
            Set
                Me.totalAmountField = value
            End Set
        End Property

        Public Property TotalVatAmount() As Decimal
            Get
                Return Me.totalVatAmountField
            End Get
            Set
                Me.totalVatAmountField = value
            End Set
        End Property

        Public Property GlobalAmount() As Decimal
            Get
                Return Me.globalAmountField
            End Get
            Set
                Me.globalAmountField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property

        Public Property AuthorizationNumber() As String
            Get
                Return Me.authorizationNumberField
            End Get
            Set
                Me.authorizationNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Enums are written by member name. A response carrying a name this enum lacks makes
        ''' deserialization fail. A value with no named member cannot be written at all.
        ''' </summary>
        Public Property Status() As DossierStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' With IsNullable, a Nothing value is still written as an element marked xsi:nil="true",
        ''' not left out. On reading, a nil element becomes Nothing. That is how "status never
        ''' changed" differs from any real date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property StatusChanged() As System.Nullable(Of Date)
            Get
                Return Me.statusChangedField
            End Get
            Set
                Me.statusChangedField = value
            End Set
        End Property

        Public Property TempoDime() As Double
            Get
                Return Me.tempoDimeField
            End Get
            Set
                Me.tempoDimeField = value
            End Set
        End Property

        Public Property CostoDime() As Decimal
            Get
                Return Me.costoDimeField
            End Get
            Set
                Me.costoDimeField = value
            End Set
        End Property

        Public Property AncoraggioDime() As Integer
            Get
                Return Me.ancoraggioDimeField
            End Get
            Set
                Me.ancoraggioDimeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DamageEstimateDetailWCDTO is one estimate row. Its 64-bit Id comes from WCDTOBaseOfInt64,
    ''' whose XmlInclude lists this type. Removing it from that list breaks serialization wherever a
    ''' base-typed member holds a row. Inherited members are written before this class's own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DamageEstimateDetailWCDTO
        Inherits WCDTOBaseOfInt64

        ''' <summary>
        ''' The Guid is a value type, so it is always written.
        ''' </summary>
        Private damageEstimateDetailGuidField As System.Guid

        Private orderField As Integer

        Private recordStatusField As RecordStatus

        Private partNumberMakeField As Integer

        Private partNumberField As String

        Private partNumberOriginalField As String

        Private aggregateCodeField As Integer

        Private dictionaryCodeField As Integer

        Private recordTypeField As RecordType

        Private descriptionField As String

        Private sideField As Side

        Private laboutTimeSourceField As Integer

        Private damageSRField As DamageLevel

        Private timeSRField As Double

        Private damageLAField As DamageLevel

        Private timeLAField As Double

        Private damageVEField As DamageLevel

        Private timeVEField As Double

        Private timeMEField As Double

        Private priceUpdateField As System.Nullable(Of Date)

        Private priceField As Decimal

        Private quantityField As Decimal

        Private discount1Field As Double

        Private discount2Field As Double

        Private applicaDegradoDusoField As Boolean

        Private finalPriceField As Decimal

        Private vatPercField As Double

        Private authorizationRowStatusField As AuthorizationRowStatus

        Private authorizationNumberField As String

        Private notesField As String

        Private partNumberParentField As String

        Private inconvenienceTypeField As String

        Private idRigaEserviceField As Long

        Private idLamentatoField As Long

        Private tipoRigaeServiceField As TipoRigaeService

        Private chargeableField As String

        Private chargeableTMPField As String

        Private rateCodeField As String

        Private codePriceField As String

        Private wrkParm1Field As String

        Private wrkParm2Field As String

        Private wrkParm3Field As String

        Private oPERATIONTYPEField As String

        Private fLAGOPERATIONTYPEField As String

        Private eServiceLockField As Boolean

        Public Property DamageEstimateDetailGuid() As System.Guid
            Get
                Return Me.damageEstimateDetailGuidField
            End Get
            Set
                Me.damageEstimateDetailGuidField = value
            End Set
        End Property

        ''' <summary>
        ''' Brackets escape Order, which is a Visual Basic query keyword. The element name is still
        ''' Order.
        ''' </summary>
        Public Property [Order]() As Integer
            Get
                Return Me.orderField
            End Get
            Set
                Me.orderField = value
            End Set
        End Property

        Public Property RecordStatus() As RecordStatus
            Get
                Return Me.recordStatusField
            End Get
            Set
                Me.recordStatusField = value
            End Set
        End Property

        Public Property PartNumberMake() As Integer
            Get
                Return Me.partNumberMakeField
            End Get
            Set
                Me.partNumberMakeField = value
            End Set
        End Property

        Public Property PartNumber() As String
            Get
                Return Me.partNumberField
            End Get
            Set
                Me.partNumberField = value
            End Set
        End Property

        Public Property PartNumberOriginal() As String
            Get
                Return Me.partNumberOriginalField
            End Get
            Set
                Me.partNumberOriginalField = value
            End Set
        End Property

        Public Property AggregateCode() As Integer
            Get
                Return Me.aggregateCodeField
            End Get
            Set
                Me.aggregateCodeField = value
            End Set
        End Property

        Public Property DictionaryCode() As Integer
            Get
                Return Me.dictionaryCodeField
            End Get
            Set
                Me.dictionaryCodeField = value
            End Set
        End Property

        Public Property RecordType() As RecordType
            Get
                Return Me.recordTypeField
            End Get
            Set
                Me.recordTypeField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property Side() As Side
            Get
                Return Me.sideField
            End Get
            Set
                Me.sideField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is spelled exactly as LaboutTimeSource and must stay that way to match
        ''' the service.
        ''' </summary>
        Public Property LaboutTimeSource() As Integer
            Get
                Return Me.laboutTimeSourceField
            End Get
            Set
                Me.laboutTimeSourceField = value
            End Set
        End Property

        Public Property DamageSR() As DamageLevel
            Get
                Return Me.damageSRField
            End Get
            Set
                Me.damageSRField = value
            End Set
        End Property

        Public Property TimeSR() As Double
            Get
                Return Me.timeSRField
            End Get
            Set
                Me.timeSRField = value
            End Set
        End Property

        Public Property DamageLA() As DamageLevel
            Get
                Return Me.damageLAField
            End Get
            Set
                Me.damageLAField = value
            End Set
        End Property

        Public Property TimeLA() As Double
            Get
                Return Me.timeLAField
            End Get
            Set
                Me.timeLAField = value
            End Set
        End Property

        Public Property DamageVE() As DamageLevel
            Get
                Return Me.damageVEField
            End Get
            Set
                Me.damageVEField = value
            End Set
        End Property

        Public Property TimeVE() As Double
            Get
                Return Me.timeVEField
            End Get
            Set
                Me.timeVEField = value
            End Set
        End Property

        Public Property TimeME() As Double
            Get
                Return Me.timeMEField
            End Get
            Set
                Me.timeMEField = value
            End Set
        End Property

        ''' <summary>
        ''' A nil element here means no price update date. Nothing is sent as xsi:nil, not omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PriceUpdate() As System.Nullable(Of Date)
            Get
                Return Me.priceUpdateField
            End Get
            Set
                Me.priceUpdateField = value
            End Set
        End Property

        ''' <summary>
        ''' Price and Quantity are Decimal, while the discounts below are Double. FinalPrice is
        ''' stored as sent: nothing here derives it from Price, Quantity, the discounts or
        ''' ApplicaDegradoDuso.
        ''' </summary>
        Public Property Price() As Decimal
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property

        Public Property Quantity() As Decimal
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property

        Public Property Discount1() As Double
            Get
                Return Me.discount1Field
            End Get
            Set
                Me.discount1Field = value
            End Set
        End Property

        Public Property Discount2() As Double
            Get
                Return Me.discount2Field
            End Get
            Set
                Me.discount2Field = value
            End Set
        End Property

        Public Property ApplicaDegradoDuso() As Boolean
            Get
                Return Me.applicaDegradoDusoField
            End Get
            Set
                Me.applicaDegradoDusoField = value
            End Set
        End Property

        ''' <summary>
        ''' The receiver takes FinalPrice as given. A stale value is not corrected by this type.
        ''' </summary>
        Public Property FinalPrice() As Decimal
            Get
                Return Me.finalPriceField
            End Get
            Set
                Me.finalPriceField = value
            End Set
        End Property

        Public Property VatPerc() As Double
            Get
                Return Me.vatPercField
            End Get
            Set
                Me.vatPercField = value
            End Set
        End Property

        Public Property AuthorizationRowStatus() As AuthorizationRowStatus
            Get
                Return Me.authorizationRowStatusField
            End Get
            Set
                Me.authorizationRowStatusField = value
            End Set
        End Property

        Public Property AuthorizationNumber() As String
            Get
                Return Me.authorizationNumberField
            End Get
            Set
                Me.authorizationNumberField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property

        Public Property PartNumberParent() As String
            Get
                Return Me.partNumberParentField
            End Get
            Set
                Me.partNumberParentField = value
            End Set
        End Property

        Public Property InconvenienceType() As String
            Get
                Return Me.inconvenienceTypeField
            End Get
            Set
                Me.inconvenienceTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Row identifiers are Long, so values beyond the Integer range fit. An unset one goes out
        ''' as 0.
        ''' </summary>
        Public Property IdRigaEservice() As Long
            Get
                Return Me.idRigaEserviceField
            End Get
            Set
                Me.idRigaEserviceField = value
            End Set
        End Property

        Public Property IdLamentato() As Long
            Get
                Return Me.idLamentatoField
            End Get
            Set
                Me.idLamentatoField = value
            End Set
        End Property

        Public Property TipoRigaeService() As TipoRigaeService
            Get
                Return Me.tipoRigaeServiceField
            End Get
            Set
                Me.tipoRigaeServiceField = value
            End Set
        End Property

        Public Property Chargeable() As String
            Get
                Return Me.chargeableField
            End Get
            Set
                Me.chargeableField = value
            End Set
        End Property

        Public Property ChargeableTMP() As String
            Get
                Return Me.chargeableTMPField
            End Get
            Set
                Me.chargeableTMPField = value
            End Set
        End Property

        Public Property RateCode() As String
            Get
                Return Me.rateCodeField
            End Get
            Set
                Me.rateCodeField = value
            End Set
        End Property

        Public Property CodePrice() As String
            Get
                Return Me.codePriceField
            End Get
            Set
                Me.codePriceField = value
            End Set
        End Property

        Public Property WrkParm1() As String
            Get
                Return Me.wrkParm1Field
            End Get
            Set
                Me.wrkParm1Field = value
            End Set
        End Property

        Public Property WrkParm2() As String
            Get
                Return Me.wrkParm2Field
            End Get
            Set
                Me.wrkParm2Field = value
            End Set
        End Property

        Public Property WrkParm3() As String
            Get
                Return Me.wrkParm3Field
            End Get
            Set
                Me.wrkParm3Field = value
            End Set
        End Property

        Public Property OPERATIONTYPE() As String
            Get
                Return Me.oPERATIONTYPEField
            End Get
            Set
                Me.oPERATIONTYPEField = value
            End Set
        End Property

        Public Property FLAGOPERATIONTYPE() As String
            Get
                Return Me.fLAGOPERATIONTYPEField
            End Get
            Set
                Me.fLAGOPERATIONTYPEField = value
            End Set
        End Property

        ''' <summary>
        ''' Element names are case-sensitive. The lower-case leading e must stay, or the service
        ''' will not bind this value.
        ''' </summary>
        Public Property eServiceLock() As Boolean
            Get
                Return Me.eServiceLockField
            End Get
            Set
                Me.eServiceLockField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' MustInherit: only the derived DTOs are ever instantiated. The XmlInclude attributes register
    ''' DamageEstimateDetailWCDTO and InconvenienceWCDTO with XmlSerializer. When a base-typed
    ''' member holds one of them, it is written with xsi:type. A derived type left out of this list
    ''' cannot be serialized through the base type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DamageEstimateDetailWCDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InconvenienceWCDTO))>  _
    Public MustInherit Class WCDTOBaseOfInt64

        Private idField As Long

        ''' <summary>
        ''' Id is Long and always written. An unset one goes out as 0.
        ''' </summary>
        Public Property Id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' InconvenienceWCDTO is one complaint entry. It shares the 64-bit Id base with estimate rows
    ''' and must also stay listed in that base's XmlInclude attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class InconvenienceWCDTO
        Inherits WCDTOBaseOfInt64

        Private descriptionField As String

        Private chargeableField As String

        Private recordStatusField As RecordStatus

        Private inconvenienceIdSRVField As Long

        Private eServiceLockField As Boolean

        Private idWincarField As Integer

        Private inconvenienceTypeField As String

        Private rateCodeField As String

        Private codePriceField As String

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property Chargeable() As String
            Get
                Return Me.chargeableField
            End Get
            Set
                Me.chargeableField = value
            End Set
        End Property

        Public Property RecordStatus() As RecordStatus
            Get
                Return Me.recordStatusField
            End Get
            Set
                Me.recordStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' InconvenienceIdSRV is Long, while IdWincar below is Integer. Copying between them must
        ''' respect the narrower Integer range (up to 2,147,483,647).
        ''' </summary>
        Public Property InconvenienceIdSRV() As Long
            Get
                Return Me.inconvenienceIdSRVField
            End Get
            Set
                Me.inconvenienceIdSRVField = value
            End Set
        End Property

        ''' <summary>
        ''' Same case-sensitive element name as the row's eServiceLock.
        ''' </summary>
        Public Property eServiceLock() As Boolean
            Get
                Return Me.eServiceLockField
            End Get
            Set
                Me.eServiceLockField = value
            End Set
        End Property

        Public Property IdWincar() As Integer
            Get
                Return Me.idWincarField
            End Get
            Set
                Me.idWincarField = value
            End Set
        End Property

        Public Property InconvenienceType() As String
            Get
                Return Me.inconvenienceTypeField
            End Get
            Set
                Me.inconvenienceTypeField = value
            End Set
        End Property

        Public Property RateCode() As String
            Get
                Return Me.rateCodeField
            End Get
            Set
                Me.rateCodeField = value
            End Set
        End Property

        Public Property CodePrice() As String
            Get
                Return Me.codePriceField
            End Get
            Set
                Me.codePriceField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DossierVehicleWCDTO has no Id base class, so no Id element is written for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DossierVehicleWCDTO

        Private typeCodeField As Integer

        Private typeDesField As String

        Private makeCodeField As Integer

        Private makeDesField As String

        Private modelCodeField As Integer

        Private modelDesField As String

        Private versionCodeField As Integer

        Private versionDesField As String

        Private vinNumberField As String

        Private engineCodeField As String

        Private fuelField As FuelType

        Private brandFiatField As String

        Private mVSField As String

        Private codiceInfocarField As String

        Private plateField As String

        ''' <summary>
        ''' Km is an always-written Integer, so an unknown mileage is indistinguishable from 0 km.
        ''' </summary>
        Private kmField As Integer

        ''' <summary>
        ''' Same array rules as the estimate: Nothing omits the element, while an empty array writes
        ''' an empty wrapper.
        ''' </summary>
        Private tyresField() As Tyre

        Private tyresStatusField As Integer

        Private registrationDateField As System.Nullable(Of Date)

        Private lastRevisionDateField As System.Nullable(Of Date)

        Private fuelLevelPercField As Integer

        Private paintColorField As String

        Private paintTypeField As PaintType

        Private paintDescriptionField As String

        Public Property TypeCode() As Integer
            Get
                Return Me.typeCodeField
            End Get
            Set
                Me.typeCodeField = value
            End Set
        End Property

        Public Property TypeDes() As String
            Get
                Return Me.typeDesField
            End Get
            Set
                Me.typeDesField = value
            End Set
        End Property

        Public Property MakeCode() As Integer
            Get
                Return Me.makeCodeField
            End Get
            Set
                Me.makeCodeField = value
            End Set
        End Property

        Public Property MakeDes() As String
            Get
                Return Me.makeDesField
            End Get
            Set
                Me.makeDesField = value
            End Set
        End Property

        Public Property ModelCode() As Integer
            Get
                Return Me.modelCodeField
            End Get
            Set
                Me.modelCodeField = value
            End Set
        End Property

        Public Property ModelDes() As String
            Get
                Return Me.modelDesField
            End Get
            Set
                Me.modelDesField = value
            End Set
        End Property

        Public Property VersionCode() As Integer
            Get
                Return Me.versionCodeField
            End Get
            Set
                Me.versionCodeField = value
            End Set
        End Property

        Public Property VersionDes() As String
            Get
                Return Me.versionDesField
            End Get
            Set
                Me.versionDesField = value
            End Set
        End Property

        Public Property VinNumber() As String
            Get
                Return Me.vinNumberField
            End Get
            Set
                Me.vinNumberField = value
            End Set
        End Property

        Public Property EngineCode() As String
            Get
                Return Me.engineCodeField
            End Get
            Set
                Me.engineCodeField = value
            End Set
        End Property

        Public Property Fuel() As FuelType
            Get
                Return Me.fuelField
            End Get
            Set
                Me.fuelField = value
            End Set
        End Property

        Public Property BrandFiat() As String
            Get
                Return Me.brandFiatField
            End Get
            Set
                Me.brandFiatField = value
            End Set
        End Property

        Public Property MVS() As String
            Get
                Return Me.mVSField
            End Get
            Set
                Me.mVSField = value
            End Set
        End Property

        Public Property CodiceInfocar() As String
            Get
                Return Me.codiceInfocarField
            End Get
            Set
                Me.codiceInfocarField = value
            End Set
        End Property

        Public Property Plate() As String
            Get
                Return Me.plateField
            End Get
            Set
                Me.plateField = value
            End Set
        End Property

        Public Property Km() As Integer
            Get
                Return Me.kmField
            End Get
            Set
                Me.kmField = value
            End Set
        End Property

        Public Property Tyres() As Tyre()
            Get
                Return Me.tyresField
            End Get
            Set
                Me.tyresField = value
            End Set
        End Property

        Public Property TyresStatus() As Integer
            Get
                Return Me.tyresStatusField
            End Get
            Set
                Me.tyresStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing goes out as xsi:nil="true", which marks an unknown registration date explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property RegistrationDate() As System.Nullable(Of Date)
            Get
                Return Me.registrationDateField
            End Get
            Set
                Me.registrationDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Same nil handling as RegistrationDate.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property LastRevisionDate() As System.Nullable(Of Date)
            Get
                Return Me.lastRevisionDateField
            End Get
            Set
                Me.lastRevisionDateField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer with no range check in this type. Any value set is sent unchanged.
        ''' </summary>
        Public Property FuelLevelPerc() As Integer
            Get
                Return Me.fuelLevelPercField
            End Get
            Set
                Me.fuelLevelPercField = value
            End Set
        End Property

        Public Property PaintColor() As String
            Get
                Return Me.paintColorField
            End Get
            Set
                Me.paintColorField = value
            End Set
        End Property

        Public Property PaintType() As PaintType
            Get
                Return Me.paintTypeField
            End Get
            Set
                Me.paintTypeField = value
            End Set
        End Property

        Public Property PaintDescription() As String
            Get
                Return Me.paintDescriptionField
            End Get
            Set
                Me.paintDescriptionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Tyre entry. Price here is Double (xs:double), unlike the Decimal amounts in the estimate, so
    ''' keep the type when mapping between the two.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class Tyre

        Private makeCodeField As Integer

        Private makeDesField As String

        Private rayField As Double

        Private measureField As Double

        Private descriptionField As String

        Private priceField As Double

        Private positionField As TyrePosition

        Public Property MakeCode() As Integer
            Get
                Return Me.makeCodeField
            End Get
            Set
                Me.makeCodeField = value
            End Set
        End Property

        Public Property MakeDes() As String
            Get
                Return Me.makeDesField
            End Get
            Set
                Me.makeDesField = value
            End Set
        End Property

        Public Property Ray() As Double
            Get
                Return Me.rayField
            End Get
            Set
                Me.rayField = value
            End Set
        End Property

        Public Property Measure() As Double
            Get
                Return Me.measureField
            End Get
            Set
                Me.measureField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property Price() As Double
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property

        Public Property Position() As TyrePosition
            Get
                Return Me.positionField
            End Get
            Set
                Me.positionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' AttachWCDTO carries document metadata only. No property holds the file content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class AttachWCDTO

        ''' <summary>
        ''' DocumentId is a string, while DossierId is an Integer. Do not assume they share a
        ''' format.
        ''' </summary>
        Private documentIdField As String

        Private dossierIdField As Integer

        ''' <summary>
        ''' A nested complex type. Nothing omits the element, and a missing element reads back as
        ''' Nothing.
        ''' </summary>
        Private docTypeField As cDocType

        Private descriptionField As String

        Private originalNameField As String

        Private creationDateField As Date

        ''' <summary>
        ''' Integer caps Size at 2,147,483,647. A larger count cannot be held.
        ''' </summary>
        Private sizeField As Integer

        Private extensionField As String

        Private noteField As String

        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
            End Set
        End Property

        Public Property DossierId() As Integer
            Get
                Return Me.dossierIdField
            End Get
            Set
                Me.dossierIdField = value
            End Set
        End Property

        Public Property DocType() As cDocType
            Get
                Return Me.docTypeField
            End Get
            Set
                Me.docTypeField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property OriginalName() As String
            Get
                Return Me.originalNameField
            End Get
            Set
                Me.originalNameField = value
            End Set
        End Property

        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property

        Public Property Extension() As String
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property

        Public Property Note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' cDocType is a lower-case type name. With no TypeName given, the XML type name follows the
    ''' class name, so renaming the class changes the schema type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class cDocType

        Private recordIdField As Integer

        Private descriptionField As String

        Public Property RecordId() As Integer
            Get
                Return Me.recordIdField
            End Get
            Set
                Me.recordIdField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DMSUpdateResult returns the outcome of customer and dossier updates. Members inherited from
    ''' DMSResult are written before these. The lower-case property names are the element names and
    ''' must keep their case.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DMSUpdateResult
        Inherits DMSResult

        Private hasBeenDeletedField As Boolean

        ''' <summary>
        ''' eServiceId is Long, while idDMS below is Integer. An unset value of either goes out as
        ''' 0.
        ''' </summary>
        Private eServiceIdField As Long

        Private numeroCommessaField As String

        Private idDMSField As Integer

        Public Property hasBeenDeleted() As Boolean
            Get
                Return Me.hasBeenDeletedField
            End Get
            Set
                Me.hasBeenDeletedField = value
            End Set
        End Property

        Public Property eServiceId() As Long
            Get
                Return Me.eServiceIdField
            End Get
            Set
                Me.eServiceIdField = value
            End Set
        End Property

        Public Property numeroCommessa() As String
            Get
                Return Me.numeroCommessaField
            End Get
            Set
                Me.numeroCommessaField = value
            End Set
        End Property

        Public Property idDMS() As Integer
            Get
                Return Me.idDMSField
            End Get
            Set
                Me.idDMSField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for the asynchronous customer update. They are raised once per call
    ''' with the outcome, error or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. results holds the call's
        ''' outputs, with the web method's return value in the first slot.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DMSUpdateResult
            Get
                ' If the call failed, this throws TargetInvocationException with Error as the
                ' inner exception. If the call was cancelled, it throws InvalidOperationException.
                ' Check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' The return value sits in the first slot. A Nothing result stays Nothing after
                ' the cast.
                Return CType(Me.results(0),DMSUpdateResult)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for the asynchronous dossier update. They follow the same pattern as
    ''' the customer update.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDossierCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. The first element of
        ''' results is the return value.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DMSUpdateResult
            Get
                ' Throws on a failed or cancelled call, like the customer update. Check Error and
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' The return value sits in the first slot. A Nothing result stays Nothing after
                ' the cast.
                Return CType(Me.results(0),DMSUpdateResult)
            End Get
        End Property
    End Class
End Namespace
