Imports System.Web.Services
Imports System.Xml.Serialization

Namespace DMS

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum FuelType

        '''<remarks/>
        UnKnow

        '''<remarks/>
        Gasoline

        '''<remarks/>
        Diesel

        '''<remarks/>
        Gas

        '''<remarks/>
        Electric
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum PaintType

        '''<remarks/>
        UnKnow

        '''<remarks/>
        PastelSingleLayer

        '''<remarks/>
        PearledSingleLayer

        '''<remarks/>
        MetallizedSingleLayer

        '''<remarks/>
        MicalizedSingleLayer

        '''<remarks/>
        PastelDoubleLayer

        '''<remarks/>
        PearledDoubleLayer

        '''<remarks/>
        MetallizedDoubleLayer

        '''<remarks/>
        MicalizedDoubleLayer
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum TyrePosition

        '''<remarks/>
        None

        '''<remarks/>
        FrontLeft

        '''<remarks/>
        FrontRight

        '''<remarks/>
        RearLeft

        '''<remarks/>
        RearRight
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum Side

        '''<remarks/>
        None

        '''<remarks/>
        Sx

        '''<remarks/>
        Dx

        '''<remarks/>
        Both

        '''<remarks/>
        NoSide
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum DamageLevel

        '''<remarks/>
        [Nothing]

        '''<remarks/>
        DamageShading

        '''<remarks/>
        DamageLightMin

        '''<remarks/>
        DamageLightMed

        '''<remarks/>
        DamageLightMax

        '''<remarks/>
        DamageMediumMin

        '''<remarks/>
        DamageMediumMed

        '''<remarks/>
        DamageMediumMax

        '''<remarks/>
        DamageHighMin

        '''<remarks/>
        DamageHighMed

        '''<remarks/>
        DamageHighMax

        '''<remarks/>
        DamageReplace

        '''<remarks/>
        DamageAligneamentToPoint5

        '''<remarks/>
        DamageAligneamentToPoint6

        '''<remarks/>
        DamageLightLow

        '''<remarks/>
        DamageLightHigh

        '''<remarks/>
        DamageMediumLow

        '''<remarks/>
        DamageMediumHigh

        '''<remarks/>
        DamageHighLow

        '''<remarks/>
        DamageHighHigh
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum DamageEstimateTypes

        '''<remarks/>
        None

        '''<remarks/>
        Carrozzeria

        '''<remarks/>
        Meccanica
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum DossierStatus

        '''<remarks/>
        None

        '''<remarks/>
        Open

        '''<remarks/>
        AuthorizationRequested

        '''<remarks/>
        Authorized

        '''<remarks/>
        AuthorizationRejected

        '''<remarks/>
        Closed
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum DossierTypes

        '''<remarks/>
        None

        '''<remarks/>
        BodyShop

        '''<remarks/>
        Mechanical
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum AuthorizationRowStatus

        '''<remarks/>
        None

        '''<remarks/>
        Approved

        '''<remarks/>
        Rjected
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum RecordStatus

        '''<remarks/>
        None

        '''<remarks/>
        [New]

        '''<remarks/>
        Modified

        '''<remarks/>
        Deleted
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum RecordType

        '''<remarks/>
        None

        '''<remarks/>
        SinglePart

        '''<remarks/>
        AggregatePart

        '''<remarks/>
        Operation
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum TipoRigaeService

        '''<remarks/>
        Unknow

        '''<remarks/>
        Ricambio

        '''<remarks/>
        OperazioneaTempo

        '''<remarks/>
        OperazioneaImporto
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")> _
    Public Enum WorkOrderStatus

        '''<remarks/>
        Preventivo

        '''<remarks/>
        Prenotato

        '''<remarks/>
        Accettato

        '''<remarks/>
        Inlavorazione

        '''<remarks/>
        DaCollaudare

        '''<remarks/>
        InConsegna

        '''<remarks/>
        Consegnato
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GetCustomersToDownloadCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomersToDownloadCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GetDossiersToDownloadCompletedEventHandler(ByVal sender As Object, ByVal e As GetDossiersToDownloadCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SendCustomersListCompletedEventHandler(ByVal sender As Object, ByVal e As SendCustomersListCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetCustomerDownloadedCompletedEventHandler(ByVal sender As Object, ByVal e As SetCustomerDownloadedCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetDossierDownloadedCompletedEventHandler(ByVal sender As Object, ByVal e As SetDossierDownloadedCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCustomerCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateDossierCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDossierCompletedEventArgs)
End Namespace
