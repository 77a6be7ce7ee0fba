Option Strict On
Option Explicit On

Imports System.Globalization

Namespace Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module LocalizedResources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Object
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("简单收支.cq", GetType(LocalizedResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
        '''</summary>
        Friend Function GetCulture() As CultureInfo
            Return CType(resourceCulture, CultureInfo)
        End Function
        
        Friend Sub SetCulture(ByVal value As Object)
            resourceCulture = value
        End Sub
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap32() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("1gjAk", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap76() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("1OnLK", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap114() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("2x5CC", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap142() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("i－－－－eIe", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap166() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("5CwfQ", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap188() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("CWO", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找本地化字符串。
        '''</summary>
        Friend Function GetString204() As String
            Return ResourceManager.GetString("ver", CType(resourceCulture, CultureInfo))
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap218() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Excel_asd", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap236() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("history", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap276() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("ICON_SETTING", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap290() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("icon_文件管理_打开文件", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap314() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("icon_文件管理_更新", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap338() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("imgBS", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap380() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("添加", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap400() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("图片链接", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap408() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("下载", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap420() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("任务", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap436() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("全称", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap448() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("半删除", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap462() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("取消收藏", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property 删除() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("删除", CType(resourceCulture, CultureInfo))
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap478() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("多选", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap490() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("大图", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap496() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("小图", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap510() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("jalvavik", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap518() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("刷新3", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property 就绪() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("就绪", CType(resourceCulture, CultureInfo))
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap534() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("加密", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap546() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("取消多选", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap560() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("复制", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap572() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("对话框", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap584() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("应用宝", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap592() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("应用状态", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap600() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("应用管理", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap614() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("扩展", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap626() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("排序", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap638() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("文件管理", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap646() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("置顶", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap658() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("行距调整", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap674() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("设为全部", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap690() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("设为仅自己", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap702() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("设置_2020", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap714() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("设置颜色", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap722() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("设置颜色1", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap736() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("运行", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap750() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("重命名", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap758() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("阅读模式", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap768() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("隐私模式", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap782() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("需审核", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap790() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("饭搜", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap800() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap800", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap808() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap808", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap816() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap816", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap826() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap826", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap840() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap840", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap848() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap848", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap856() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap856", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap864() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap864", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap876() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap876", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap884() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap884", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap896() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap896", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend Function GetBitmap910() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject("Bitmap910", CType(resourceCulture, CultureInfo))
            Return CType(obj,System.Drawing.Bitmap)
        End Function
    End Module
End Namespace
