Option Strict On
Option Explicit On

Imports System

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class Resource_Messenger

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resource_Messenger", GetType(Resource_Messenger).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 닫기1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("닫기1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 닫기2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("닫기2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 닫기3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("닫기3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_크기조절() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_크기조절", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_하단검색버튼() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_하단검색버튼", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_하단삭제버튼() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_하단삭제버튼", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_하단상태바() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_하단상태바", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_확인() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_확인", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 메인화면_확인_흐림() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("메인화면_확인_흐림", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 상단배경() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("상단배경", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 알림창_배경() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("알림창_배경", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 이전크기1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("이전크기1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 이전크기2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("이전크기2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 이전크기3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("이전크기3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최대화1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최대화1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최대화2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최대화2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최대화3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최대화3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최소화1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최소화1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최소화2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최소화2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 최소화3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("최소화3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 취소() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("취소", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 취소_흐림() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("취소_흐림", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 타이틀바() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("타이틀바", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 타이틀아이콘() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("타이틀아이콘", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 확인() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("확인", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared ReadOnly Property 확인_흐림() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("확인_흐림", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
    '''</summary>
    Friend Shared ReadOnly Property 효과음_알림() As System.IO.UnmanagedMemoryStream
        Get
            Return ResourceManager.GetStream("효과음_알림", resourceCulture)
        End Get
    End Property
End Class
