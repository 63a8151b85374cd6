' The enums DbMinetraWS/Reference.vb uses and lacks; serialized by member name (members as in the entity objects'
' CHK_NET CLS_LicenseInfo.eStatus, CLS_LicenseInfo.eType and ABCP CLS_RelGroupUserInfo.eStatus).
Namespace DbMinetraWS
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

    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum Estados
        Active
        Inactive
    End Enum
End Namespace
