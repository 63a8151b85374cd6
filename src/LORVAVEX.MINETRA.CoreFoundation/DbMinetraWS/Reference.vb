Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DbMinetraWS
    
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CLS_LicenseInfo
        
        ''' <summary>
        ''' Integer, Boolean and Date fields cannot be absent. A missing element leaves 0, False or
        ''' Date.MinValue, so a caller cannot tell "not sent" from a real zero, False or minimum
        ''' date.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' SerialKey and LicenseKey are two separate strings, and nothing here links them, so
        ''' setting one leaves the other unchanged. A missing element leaves Nothing, while an empty
        ''' element such as &lt;SerialKey/&gt; gives an empty string. Code that tests for only one
        ''' of those cases will treat the other as a real key.
        ''' </summary>
        Private serialKeyField As String
        
        ''' <summary>
        ''' ClientId is read as a 32-bit number. If the element's text is not a whole number in the
        ''' Int32 range, such as "12a" or "3000000000", XmlSerializer rejects the whole response
        ''' instead of leaving only this member at 0.
        ''' </summary>
        Private clientIdField As Integer
        
        ''' <summary>
        ''' CreationDate and ExpirationDate are stored independently. Nothing here keeps
        ''' ExpirationDate later than CreationDate, so any ordering check between the two belongs to
        ''' the caller.
        ''' </summary>
        Private creationDateField As Date
        
        ''' <summary>
        ''' A missing expiration element leaves Date.MinValue. A test such as ExpirationDate &lt;
        ''' Date.Now therefore reports the license as already expired, not as having no expiry date.
        ''' </summary>
        Private expirationDateField As Date
        
        Private maximumProjectsField As Integer
        
        Private maximumUsersField As Integer
        
        ''' <summary>
        ''' Status and LicenseType are read from enum member names in the XML. A name that eStatus
        ''' or eType does not define makes deserialization of the whole response fail.
        ''' </summary>
        Private statusField As eStatus
        
        ''' <summary>
        ''' When this object is written out, the Kind of each stored Date decides whether the text
        ''' carries a Z, an offset or neither. A value taken from Date.Now and one taken from
        ''' Date.UtcNow therefore serialize differently, even for the same moment.
        ''' </summary>
        Private verificationDateField As Date
        
        ''' <summary>
        ''' With Option Strict Off, an Integer can be assigned to LicenseType without a cast. A
        ''' number that eType does not name is stored as is, but serializing it fails, because the
        ''' XML is written by member name as well as read by it.
        ''' </summary>
        Private licenseTypeField As eType
        
        Private licenseKeyField As String
        
        ''' <summary>
        ''' Initial is read as xs:boolean, which accepts only "true", "false", "1" and "0" after
        ''' trimming. Text such as "True" with a capital letter, or "yes", makes deserialization of
        ''' the response fail.
        ''' </summary>
        Private initialField As Boolean
        
        Private securityCodeField As String
        
        ''' <summary>
        ''' Email and the other String members may hold Nothing. Calling a String method on them,
        ''' such as Email.Trim(), then throws NullReferenceException, while VB operators such as =
        ''' treat Nothing as an empty string, so Email = "" is True in that case.
        ''' </summary>
        Private emailField As String
        
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        ''' <summary>
        ''' IsLibrary and LibraryName are separate members. Nothing clears LibraryName when
        ''' IsLibrary is False, so every combination of the two reaches the caller exactly as it was
        ''' sent.
        ''' </summary>
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        Private isMasterField As Boolean
        
        Private consecutivoField As Integer
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                ' These accessors only store and return the field, with no validation or trimming.
                ' Any range that applies to values such as MaximumProjects or MaximumUsers has to
                ' be checked by the caller or the service.
                Return Me.idField
            End Get
            Set
                ' The serializer fills each member by calling its Set. A public read-write pair is
                ' therefore what puts Id into the XML, and removing the setter would make the
                ' member stop being read or written without any error.
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SerialKey() As String
            Get
                ' The element name is the property name, SerialKey, because no XmlElement
                ' attribute renames it. If the property is renamed, the service's element no
                ' longer matches. XmlSerializer skips unknown elements, so the value would stay
                ' Nothing with no exception.
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ClientId() As Integer
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MaximumProjects() As Integer
            Get
                Return Me.maximumProjectsField
            End Get
            Set
                Me.maximumProjectsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MaximumUsers() As Integer
            Get
                Return Me.maximumUsersField
            End Get
            Set
                Me.maximumUsersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Status() As eStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VerificationDate() As Date
            Get
                Return Me.verificationDateField
            End Get
            Set
                Me.verificationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseType() As eType
            Get
                Return Me.licenseTypeField
            End Get
            Set
                Me.licenseTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseKey() As String
            Get
                Return Me.licenseKeyField
            End Get
            Set
                Me.licenseKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Initial() As Boolean
            Get
                Return Me.initialField
            End Get
            Set
                Me.initialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SecurityCode() As String
            Get
                Return Me.securityCodeField
            End Get
            Set
                Me.securityCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SecretQuestion() As String
            Get
                Return Me.secretQuestionField
            End Get
            Set
                Me.secretQuestionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SecretAnswer() As String
            Get
                Return Me.secretAnswerField
            End Get
            Set
                Me.secretAnswerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsLibrary() As Boolean
            Get
                Return Me.isLibraryField
            End Get
            Set
                Me.isLibraryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LibraryName() As String
            Get
                Return Me.libraryNameField
            End Get
            Set
                Me.libraryNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsMaster() As Boolean
            Get
                Return Me.isMasterField
            End Get
            Set
                Me.isMasterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Consecutivo() As Integer
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class CLS_ProductoSatelliteInfo
        
        ''' <summary>
        ''' Carries one satellite product. Version, URL, ExeFile and Icon are plain strings with no
        ''' format check here. ExpirationDate and InstallationDate stay at Date.MinValue when the
        ''' response omits them.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' The class is marked Serializable, so runtime formatters store the private fields by
        ''' name. Renaming a field such as nameField changes that stored form, even though the XML,
        ''' which uses property names, stays the same.
        ''' </summary>
        Private nameField As String
        
        ''' <summary>
        ''' Version is a string, so comparing two versions with &lt; or String.Compare works
        ''' character by character. For example, "1.10" sorts before "1.9" because '1' is less than
        ''' '9' at the third position. Parse into System.Version first when order matters.
        ''' </summary>
        Private versionField As String
        
        Private descriptionField As String
        
        Private uRLField As String
        
        Private exeFileField As String
        
        Private iconField As String
        
        ''' <summary>
        ''' This ExpirationDate belongs to the product and is independent of
        ''' CLS_LicenseInfo.ExpirationDate. A product and a license can therefore carry different
        ''' dates, and neither is updated from the other.
        ''' </summary>
        Private expirationDateField As Date
        
        ''' <summary>
        ''' License here is a single string, unlike the structured CLS_LicenseInfo. No member of
        ''' this class refers to a CLS_LicenseInfo instance, so any match between the two has to be
        ''' made by comparing values.
        ''' </summary>
        Private licenseField As String
        
        Private installationDateField As Date
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Name() As String
            Get
                ' Step Into in the debugger passes over these accessors because the class carries
                ' DebuggerStepThrough. To watch a value being set during deserialization, stop
                ' inside the accessor itself.
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExeFile() As String
            Get
                Return Me.exeFileField
            End Get
            Set
                Me.exeFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Icon() As String
            Get
                Return Me.iconField
            End Get
            Set
                Me.iconField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property License() As String
            Get
                Return Me.licenseField
            End Get
            Set
                Me.licenseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InstallationDate() As Date
            Get
                Return Me.installationDateField
            End Get
            Set
                Me.installationDateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0")>  _
    Public Class CLS_ProjectInfo
        
        ''' <summary>
        ''' Carries one project with three sets of database connection details: Ebook, Estuder and
        ''' Password. Each set is four separate strings for server, user, password and database. Any
        ''' of them can come back as Nothing when its element is missing, so check all four before
        ''' building a connection.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Each member is matched in the namespace given by the XmlType attribute on the class.
        ''' Changing that namespace on one side only makes every element of this type go unmatched,
        ''' so all members keep their defaults.
        ''' </summary>
        Private creationDateField As Date
        
        Private projectNameField As String
        
        ''' <summary>
        ''' ProjectKey is compared as plain text. Under Option Compare Binary, = is case-sensitive,
        ''' so "abc" and "ABC" are different keys.
        ''' </summary>
        Private projectKeyField As String
        
        ''' <summary>
        ''' The Ebook members are four loose strings. Joining them into a connection string, as in
        ''' "Server=" &amp; EbookServer &amp; ";", breaks when a value contains a semicolon, because
        ''' the semicolon begins the next keyword. SqlConnectionStringBuilder quotes such values.
        ''' </summary>
        Private ebookServerField As String
        
        Private ebookUserField As String
        
        Private ebookPasswordField As String
        
        Private ebookDataBaseField As String
        
        ''' <summary>
        ''' The Estuder set is independent of the Ebook set. Changing EbookServer does not move
        ''' EstuderServer, and the two sets can point at different servers and databases.
        ''' </summary>
        Private estuderServerField As String
        
        Private estuderUserField As String
        
        Private estuderPasswordField As String
        
        Private estuderDataBaseField As String
        
        ''' <summary>
        ''' The Password-prefixed members form a third set with the same four parts as
        ''' CLS_SQLConnectionInfo, but they are not of that type. Copying them into a
        ''' CLS_SQLConnectionInfo takes four separate assignments.
        ''' </summary>
        Private passwordServerField As String
        
        Private passwordUserField As String
        
        Private passwordPasswordField As String
        
        Private passwordDataBaseField As String
        
        ''' <summary>
        ''' LicenseObjectId and LicenseSerial are strings, while CLS_LicenseInfo.Id is an Integer.
        ''' Comparing them needs an explicit conversion.
        ''' </summary>
        Private licenseObjectIdField As String
        
        ''' <summary>
        ''' LicenseSerial is not tied to CLS_LicenseInfo.SerialKey by any code here. Whether the two
        ''' hold the same text is only known by comparing the strings.
        ''' </summary>
        Private licenseSerialField As String
        
        ''' <summary>
        ''' Exe_Version is also a string, so it follows the same character-by-character ordering
        ''' described for CLS_ProductoSatelliteInfo.Version, where "2.10" sorts before "2.9".
        ''' </summary>
        Private exe_VersionField As String
        
        ''' <summary>
        ''' Consecutivo is an Integer here and on CLS_LicenseInfo. Changing its type on one class
        ''' only makes the two disagree.
        ''' </summary>
        Private consecutivoField As Integer
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                ' Id here numbers projects and is unrelated to the Id of CLS_LicenseInfo or
                ' CLS_SuperUserInfo, even though all three are Integer and compare without any
                ' conversion.
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                Me.projectNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ProjectKey() As String
            Get
                Return Me.projectKeyField
            End Get
            Set
                Me.projectKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookServer() As String
            Get
                Return Me.ebookServerField
            End Get
            Set
                Me.ebookServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookUser() As String
            Get
                Return Me.ebookUserField
            End Get
            Set
                Me.ebookUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookPassword() As String
            Get
                Return Me.ebookPasswordField
            End Get
            Set
                Me.ebookPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookDataBase() As String
            Get
                Return Me.ebookDataBaseField
            End Get
            Set
                Me.ebookDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EstuderServer() As String
            Get
                Return Me.estuderServerField
            End Get
            Set
                Me.estuderServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EstuderUser() As String
            Get
                Return Me.estuderUserField
            End Get
            Set
                Me.estuderUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EstuderPassword() As String
            Get
                Return Me.estuderPasswordField
            End Get
            Set
                Me.estuderPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EstuderDataBase() As String
            Get
                Return Me.estuderDataBaseField
            End Get
            Set
                Me.estuderDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordServer() As String
            Get
                Return Me.passwordServerField
            End Get
            Set
                Me.passwordServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordUser() As String
            Get
                Return Me.passwordUserField
            End Get
            Set
                Me.passwordUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordPassword() As String
            Get
                Return Me.passwordPasswordField
            End Get
            Set
                Me.passwordPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordDataBase() As String
            Get
                Return Me.passwordDataBaseField
            End Get
            Set
                Me.passwordDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseObjectId() As String
            Get
                Return Me.licenseObjectIdField
            End Get
            Set
                Me.licenseObjectIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseSerial() As String
            Get
                Return Me.licenseSerialField
            End Get
            Set
                Me.licenseSerialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Exe_Version() As String
            Get
                Return Me.exe_VersionField
            End Get
            Set
                Me.exe_VersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Consecutivo() As Integer
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0")>  _
    Public Class CLS_RelGroupUserInfo
        
        ''' <summary>
        ''' Carries one group membership. Id is Long while GroupId, UserId and CreateUser are
        ''' Integer. Narrowing Id to Integer would overflow for values above 2,147,483,647.
        ''' </summary>
        Private idField As Long
        
        ''' <summary>
        ''' GroupId and UserId hold numbers, not object references. Finding the matching
        ''' CLS_SuperUserInfo means searching by Id, and since both are Integer they compare
        ''' directly.
        ''' </summary>
        Private groupIdField As Integer
        
        Private userIdField As Integer
        
        ''' <summary>
        ''' Estado is serialized by enum member name. A name that Estados does not define makes
        ''' deserialization fail.
        ''' </summary>
        Private estadoField As Estados
        
        ''' <summary>
        ''' DateTime and Date are the same type in VB, so CreateDate behaves exactly like the Date
        ''' members of the other classes, including its Date.MinValue default when the element is
        ''' missing.
        ''' </summary>
        Private createDateField As DateTime
        
        ''' <summary>
        ''' CreateUser is a plain Integer with no link to a CLS_SuperUserInfo object. A missing
        ''' element leaves 0.
        ''' </summary>
        Private createUserField As Integer
        
        '''<remarks/>
        Public Property Id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GroupId() As Integer
            Get
                Return Me.groupIdField
            End Get
            Set
                Me.groupIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserId() As Integer
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Estado() As Estados
            Get
                ' Status on CLS_LicenseInfo and Estado here use different enum types, eStatus and
                ' Estados, so one cannot be assigned to the other without a conversion, even if
                ' their member names match.
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreateDate() As DateTime
            Get
                Return Me.createDateField
            End Get
            Set
                Me.createDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreateUser() As Integer
            Get
                Return Me.createUserField
            End Get
            Set
                Me.createUserField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0")>  _
    Public Class CLS_SQLConnectionInfo
        
        ''' <summary>
        ''' Carries one SQL connection as four strings. Nothing here checks them, so empty or
        ''' Nothing values pass through unchanged to whoever builds the connection.
        ''' </summary>
        Private serverField As String
        
        ''' <summary>
        ''' The four members are independent. Setting Server does not reset Database or the
        ''' credentials, so reusing one instance for a second server keeps the first server's
        ''' remaining values.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        Private databaseField As String
        
        '''<remarks/>
        Public Property Server() As String
            Get
                ' Server is returned exactly as stored, so an empty or Nothing value only causes a
                ' failure when a connection built from it is opened, not when this property is set
                ' or read.
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Database() As String
            Get
                Return Me.databaseField
            End Get
            Set
                Me.databaseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0")>  _
    Public Class CLS_SuperUserInfo
        
        ''' <summary>
        ''' Carries one user, including the groups the user belongs to. InitialDay and FinalDay are
        ''' Short, so only values from -32,768 to 32,767 can be held.
        ''' </summary>
        Private idField As Integer
        
        Private initialsField As String
        
        Private nameField As String
        
        Private loginField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' PositionId, Level and ChiefId are plain numbers with no range or reference check here. A
        ''' missing element leaves 0 in each of them.
        ''' </summary>
        Private positionIdField As Integer
        
        Private levelField As Integer
        
        Private initialDayField As Short
        
        ''' <summary>
        ''' A day value in the XML outside the Short range, such as 40000, makes deserialization of
        ''' the response fail instead of wrapping around to a negative number.
        ''' </summary>
        Private finalDayField As Short
        
        ''' <summary>
        ''' InitialHour and FinalHour are full Date values, so each carries a date part as well as a
        ''' time. Comparing 08:00 on one day with 17:00 on an earlier day gives the later date
        ''' first. Compare .TimeOfDay when only the hour matters.
        ''' </summary>
        Private initialHourField As Date
        
        Private finalHourField As Date
        
        ''' <summary>
        ''' Days is a free string, separate from InitialDay and FinalDay. Nothing here keeps the
        ''' three consistent with one another.
        ''' </summary>
        Private daysField As String
        
        Private emailField As String
        
        Private codeField As String
        
        Private chiefIdField As Integer
        
        ''' <summary>
        ''' UseMail and Email are separate. UseMail can be True while Email is Nothing or empty, so
        ''' check Email before sending anything to it.
        ''' </summary>
        Private useMailField As Boolean
        
        ''' <summary>
        ''' MemberOf stays Nothing when the response carries no element for it. Check for Nothing
        ''' before looping over it.
        ''' </summary>
        Private memberOfField() As CLS_RelGroupUserInfo
        
        Private telefonoField As String
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Initials() As String
            Get
                Return Me.initialsField
            End Get
            Set
                Me.initialsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Login() As String
            Get
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PositionId() As Integer
            Get
                Return Me.positionIdField
            End Get
            Set
                Me.positionIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Level() As Integer
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InitialDay() As Short
            Get
                Return Me.initialDayField
            End Get
            Set
                Me.initialDayField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FinalDay() As Short
            Get
                Return Me.finalDayField
            End Get
            Set
                Me.finalDayField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InitialHour() As Date
            Get
                Return Me.initialHourField
            End Get
            Set
                Me.initialHourField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FinalHour() As Date
            Get
                Return Me.finalHourField
            End Get
            Set
                Me.finalHourField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Days() As String
            Get
                Return Me.daysField
            End Get
            Set
                Me.daysField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ChiefId() As Integer
            Get
                Return Me.chiefIdField
            End Get
            Set
                Me.chiefIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UseMail() As Boolean
            Get
                Return Me.useMailField
            End Get
            Set
                Me.useMailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MemberOf() As CLS_RelGroupUserInfo()
            Get
                ' The getter hands out the stored array itself. A caller that replaces an element
                ' of the returned array changes what this object holds as well.
                Return Me.memberOfField
            End Get
            Set
                ' The setter keeps a reference to the caller's array, not a copy. Later changes to
                ' that array's elements show up through this property.
                Me.memberOfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Telefono() As String
            Get
                Return Me.telefonoField
            End Get
            Set
                Me.telefonoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Class DeleteProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Hidden from debugger variable windows, so the raw array is read through Result, which
        ''' checks for failure first.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create it. results(0) is where Result expects
        ''' the operation's return value.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState and returns them through
            ' Error, Cancelled and UserState. UserState lets a handler tell apart several calls
            ' that were started with different state objects.
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as passed, without a copy, and Result reads only its
            ' first element.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As  Integer
            Get
                ' This must run before the array is read. It throws a TargetInvocationException
                ' wrapping Error when the call failed, and an InvalidOperationException when it
                ' was cancelled, because results may not hold a value in those cases.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off the conversion happens at run time. A Nothing element
                ' becomes 0, a non-numeric value throws InvalidCastException, and an empty array
                ' throws IndexOutOfRangeException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
