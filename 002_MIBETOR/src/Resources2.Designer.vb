Option Strict On
Option Explicit On

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module Resources2
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("My.Resources.Resources", GetType(Resources2).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend ReadOnly Property ImageResource01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property BinaryResource01() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("BinaryResource01", resourceCulture)
            Return CType(obj, Byte())
        End Get
    End Property
    
    Friend ReadOnly Property IconResource01() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("IconResource01", resourceCulture)
            Return CType(obj, System.Drawing.Icon)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource05() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource05", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource06() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource06", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource07() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource07", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource08() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource08", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource09() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource09", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource10() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource10", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource01() As String
        Get
            Return ResourceManager.GetString("TextResource01", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource16", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource17() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource17", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource18() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource18", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource02() As String
        Get
            Return ResourceManager.GetString("TextResource02", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource03() As String
        Get
            Return ResourceManager.GetString("TextResource03", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource04() As String
        Get
            Return ResourceManager.GetString("TextResource04", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource05() As String
        Get
            Return ResourceManager.GetString("TextResource05", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource06() As String
        Get
            Return ResourceManager.GetString("TextResource06", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource07() As String
        Get
            Return ResourceManager.GetString("TextResource07", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource19() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource19", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource20", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource08() As String
        Get
            Return ResourceManager.GetString("TextResource08", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property BinaryResource02() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("BinaryResource02", resourceCulture)
            Return CType(obj, Byte())
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource28", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource29() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource29", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource30() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource30", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource33() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource33", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource34() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource34", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource35() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource35", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource36() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource36", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource37() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource37", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource38() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource38", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource39() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource39", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource40() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource40", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource41() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource41", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource42() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource42", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource43() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource43", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource44() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource44", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource45() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource45", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource46() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource46", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource47() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource47", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource48() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource48", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource49() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource49", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource50() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource50", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource51() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource51", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource52() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource52", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource53() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource53", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource54() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource54", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource55() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource55", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource56() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource56", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource57() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource57", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource58() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource58", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource59() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource59", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource09() As String
        Get
            Return ResourceManager.GetString("TextResource09", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource60() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource60", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property BinaryResource03() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("BinaryResource03", resourceCulture)
            Return CType(obj, Byte())
        End Get
    End Property
    
    Friend ReadOnly Property BinaryResource04() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("BinaryResource04", resourceCulture)
            Return CType(obj, Byte())
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource61() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource61", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource62() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource62", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource10() As String
        Get
            Return ResourceManager.GetString("TextResource10", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource63() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource63", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource64() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource64", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource11() As String
        Get
            Return ResourceManager.GetString("TextResource11", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource65() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource65", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource12() As String
        Get
            Return ResourceManager.GetString("TextResource12", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource13() As String
        Get
            Return ResourceManager.GetString("TextResource13", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property TextResource14() As String
        Get
            Return ResourceManager.GetString("TextResource14", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource66() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource66", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource67() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource67", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource68() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource68", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource69() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource69", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
    Friend ReadOnly Property ImageResource70() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ImageResource70", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
    
End Module
