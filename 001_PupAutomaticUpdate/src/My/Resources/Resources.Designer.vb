Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PupAutomaticUpdate.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property kurubatu() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurubatu", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurubatu48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kurubatu48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__1_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__1_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__10_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__10_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__11_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__11_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__12_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__12_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__2_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__2_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__3_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__3_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__4_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__4_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__5_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__5_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__6_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__6_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__7_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__7_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__8_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__8_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru__9_() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru__9_", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property kurukuru48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kurukuru48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
