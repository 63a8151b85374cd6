Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Module ImageResources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New Global.System.Resources.ResourceManager(Global.y.a(-737878757), GetType(ImageResources).Assembly)
        End If
        Return resourceMan
    End Function
    
    '''<summary>
    '''  Returns the culture that overrides the current thread's CurrentUICulture
    '''  for all resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap001() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737878738), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap002() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881400), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap003() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881345), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap004() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881446), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap005() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881422), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap006() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881489), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap007() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881595), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap008() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881567), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap009() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881130), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap010() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881099), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap011() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881171), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap012() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881271), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap013() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881218), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap014() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881319), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap015() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881907), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap016() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881880), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap017() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881984), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap018() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881921), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap019() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882025), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap020() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881998), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap021() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882070), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap022() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881655), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap023() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881631), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap024() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881700), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap025() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881676), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap026() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881773), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap027() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881845), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap028() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881821), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap029() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880364), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap030() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880330), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap031() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880427), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap032() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880397), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap033() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880466), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap034() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880567), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap035() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880515), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap036() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880097), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap037() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880070), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap038() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880169), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap039() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880243), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap040() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880194), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap041() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880299), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap042() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880888), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap043() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880863), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap044() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880938), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap045() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881020), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap046() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880970), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap047() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737881049), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap048() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880612), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap049() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880586), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap050() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880688), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap051() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880758), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap052() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880732), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap053() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737880807), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap054() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883442), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap055() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883420), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap056() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883493), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap057() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883466), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap058() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883538), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap059() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883638), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap060() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883613), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap061() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883200), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap062() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883165), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap063() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883236), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap064() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883214), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap065() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883282), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap066() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883382), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap067() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883357), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap068() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883963), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap069() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883936), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap070() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737884029), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap071() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883969), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap072() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737884068), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap073() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737884042), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap074() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737884140), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap075() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883697), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap076() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883672), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap077() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883746), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap078() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883713), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap079() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883815), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap080() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883786), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap081() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883888), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap082() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883855), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap083() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882389), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap084() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882488), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap085() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882462), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap086() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882557), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap087() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882499), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap088() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882604), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap089() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882168), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap090() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882142), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap091() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882215), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap092() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882189), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap093() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882266), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap094() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882368), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap095() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882313), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap096() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882926), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap097() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882998), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap098() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737882964), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap099() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883060), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap100() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883031), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap101() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883132), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
    
    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Function GetBitmap102() As System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(Global.y.a(-737883099), resourceCulture)
        Return CType(obj, System.Drawing.Bitmap)
    End Function
End Module
