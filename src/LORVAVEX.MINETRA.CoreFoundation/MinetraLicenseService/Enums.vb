' The enums MinetraLicenseService.Designer.vb uses and lacks; serialized by member name (members as in the entity objects'
' CLS_LicenseInfo.eStatus, CLS_LicenseInfo.eType and CLS_ClientInfo.eClientType).
Namespace MinetraLicenseService
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eClientType
        Normal
        Reseller
    End Enum

    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eStatus
        Active
        Expired
    End Enum

    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum eType
        Demo
        Definitive
    End Enum
End Namespace
