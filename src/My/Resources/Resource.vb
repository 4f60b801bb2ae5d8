' Gives typed access to the string table "FWU.Resource" embedded in this assembly. Each read-only
' string property looks up one key through a single shared ResourceManager and passes the shared
' culture. The manager is built on first use and reused after that. The culture stays Nothing
' until Culture is set, and while it is Nothing the current thread's UI culture picks the
' language. Both values are shared, so setting Culture changes every later lookup through every
' property.
Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class Resource
        
        ''' <summary>
        ''' Cached manager. It stays Nothing until the ResourceManager property is first read.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' Culture passed to every GetString call. Nothing leaves the choice to the current
        ''' thread's CurrentUICulture.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        ''' <summary>
        ''' All members are shared and instances hold no state, so the constructor does nothing
        ''' beyond the base call.
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The first read builds the manager for base name FWU.Resource from this class's
                ' assembly. Later reads return that same instance.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FWU.Resource", GetType(Resource).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  このリソース クラスを使用するすべての検索について、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                ' Affects only lookups made after this point. Strings already read keep their
                ' text.
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property btn_open() As String
            Get
                ' GetString returns Nothing when the key is found in none of the resource sets
                ' along the culture fallback chain.
                Return ResourceManager.GetString("btn_open", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btn_write() As String
            Get
                Return ResourceManager.GetString("btn_write", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property comNon() As String
            Get
                ' f_main adds this text as the first port entry and compares against it to detect
                ' that no port was chosen. Its value must therefore differ from every real port
                ' name.
                Return ResourceManager.GetString("comNon", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property gb_title() As String
            Get
                Return ResourceManager.GetString("gb_title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property l_1() As String
            Get
                Return ResourceManager.GetString("l_1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property l_2() As String
            Get
                Return ResourceManager.GetString("l_2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property nonSelCom() As String
            Get
                ' f_main shows this both when no port is chosen and when the port name contains a
                ' space or a quote.
                Return ResourceManager.GetString("nonSelCom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property nonSelHex() As String
            Get
                Return ResourceManager.GetString("nonSelHex", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property res_NG() As String
            Get
                ' Shown after a write whose output lacks either success marker.
                Return ResourceManager.GetString("res_NG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property res_OK() As String
            Get
                ' Shown after a write whose output contains both verified and 100%.
                Return ResourceManager.GetString("res_OK", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
