'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")> _
Friend NotInheritable Class ImageResources2

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(y.a(-737726257), GetType(ImageResources2).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for resource lookups by this class.
    '''</summary>
    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetCulture(ByVal culture As Global.System.Globalization.CultureInfo)
        resourceCulture = culture
    End Sub

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage001() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737878738), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage002() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881400), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage003() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881345), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage004() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881446), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage005() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737726270), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage006() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881422), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage007() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881489), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage008() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881595), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage009() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881567), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage010() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881130), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage011() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881099), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage012() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881171), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage013() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881271), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage014() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881218), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage015() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881319), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage016() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881907), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage017() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881880), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage018() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881984), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage019() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881921), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage020() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882025), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage021() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881998), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage022() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882070), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage023() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881655), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage024() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881631), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage025() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881700), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage026() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881676), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage027() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881773), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage028() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737726240), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage029() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737726308), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage030() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881845), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage031() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881821), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage032() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880364), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage033() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880330), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage034() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880427), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage035() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880397), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage036() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880466), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage037() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880567), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage038() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880515), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage039() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880097), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage040() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880070), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage041() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880169), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage042() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880243), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage043() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880194), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage044() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880299), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage045() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880888), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage046() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880863), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage047() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880938), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage048() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881020), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage049() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880970), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage050() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737881049), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage051() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880612), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage052() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880586), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage053() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880688), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage054() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880758), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage055() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880732), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage056() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737880807), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage057() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883442), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage058() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883420), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage059() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883493), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage060() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883466), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage061() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883538), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage062() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883638), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage063() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883613), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage064() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883200), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage065() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883165), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage066() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883236), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage067() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883214), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage068() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883282), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage069() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883382), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage070() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883357), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage071() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883963), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage072() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883936), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage073() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737884029), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage074() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883969), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage075() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737884068), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage076() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737884042), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage077() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737884140), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage078() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883697), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage079() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883672), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage080() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883746), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage081() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883713), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage082() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883815), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage083() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883786), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage084() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883888), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage085() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883855), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage086() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882389), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage087() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882488), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage088() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882462), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage089() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882557), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage090() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737726283), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage091() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737726381), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage092() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882499), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage093() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882604), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage094() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882168), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage095() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882142), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage096() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882215), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage097() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882189), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage098() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882266), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage099() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882368), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage100() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882313), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage101() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882926), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage102() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882998), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage103() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737882964), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage104() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883060), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage105() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883031), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage106() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883132), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetImage107() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(y.a(-737883099), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
End Class
