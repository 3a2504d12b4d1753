Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TeldeVan.Forms.Resources", GetType(Resources).Assembly)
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
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;select xmlns=&quot;http://www.w3.org/1999/xhtml&quot; class=&quot;SelectList&quot;&gt;
        '''&lt;option  value=&quot;[random]&quot;&gt;[Select One]&lt;/option&gt;
        '''&lt;option value=&quot;US&quot;&gt;United States&lt;/option&gt;
        '''&lt;option value=&quot;AF&quot;&gt;Afganistan&lt;/option&gt;
        '''&lt;option value=&quot;AL&quot;&gt;Albania&lt;/option&gt;
        '''&lt;option value=&quot;DZ&quot;&gt;Algeria&lt;/option&gt;
        '''&lt;option value=&quot;AS&quot;&gt;American Samoa&lt;/option&gt;
        '''&lt;option value=&quot;AD&quot;&gt;Andorra&lt;/option&gt;
        '''&lt;option value=&quot;AO&quot;&gt;Angola&lt;/option&gt;
        '''&lt;option value=&quot;AI&quot;&gt;Anguilla&lt;/option&gt;
        '''&lt;option value=&quot;AQ&quot;&gt;Antarctica&lt;/option&gt;
        '''&lt;option value=&quot;AG&quot;&gt;Antigua And Barbuda&lt;/option&gt;
        '''&lt;option value=&quot;AR&quot;&gt;Argentina&lt;/option&gt;
        '''&lt;option value=&quot;AM&quot;&gt;Armenia&lt;/option&gt;
        '''&lt;option value=&quot;AW&quot;&gt;Aruba&lt;/option&gt;
        '''&lt;option value=&quot;AU&quot;&gt;Australia&lt;/option&gt;
        '''&lt;option value=&quot;AT&quot;&gt;Austria&lt;/option&gt;
        '''&lt;option value=&quot;AZ&quot;&gt;Azerbaijan&lt;/option&gt;
        '''&lt;option value=&quot;BS&quot;&gt;Bahamas&lt;/option&gt;
        '''&lt;option value=&quot;BH&quot;&gt;Bahrain&lt;/option&gt;
        '''&lt;option value=&quot;BD&quot;&gt;Bangladesh&lt;/option&gt;
        '''&lt;option [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property Countries() As String
            Get
                Return ResourceManager.GetString("Countries", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GoLtr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GoLtr", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GoRtl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GoRtl", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SortDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SortDown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SortUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SortUp", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;select xmlns=&quot;http://www.w3.org/1999/xhtml&quot; class=&quot;SelectList&quot;&gt;
        '''&lt;option  value=&quot;[random]&quot;&gt;[Select One]&lt;/option&gt;
        '''&lt;option value=&quot;AA&quot;&gt;Armed Forces Americas&lt;/option&gt;
        '''&lt;option value=&quot;AE&quot;&gt;Armed Forces Europe&lt;/option&gt;
        '''&lt;option value=&quot;AP&quot;&gt;Armed Forces Pacific&lt;/option&gt;
        '''&lt;option value=&quot;AL&quot;&gt;Alabama&lt;/option&gt;
        '''&lt;option value=&quot;AK&quot;&gt;Alaska&lt;/option&gt;
        '''&lt;option value=&quot;AS&quot;&gt;American Samoa&lt;/option&gt;
        '''&lt;option value=&quot;AZ&quot;&gt;Arizona&lt;/option&gt;
        '''&lt;option value=&quot;AR&quot;&gt;Arkansas&lt;/option&gt;
        '''&lt;option value=&quot;CA&quot;&gt;California&lt;/option&gt;
        '''&lt;option value=&quot;CO&quot;&gt;Colorado&lt;/option&gt;
        '''&lt;option value=&quot;CT&quot;&gt;Connecticut&lt;/option&gt;
        '''&lt;option value=&quot;DE&quot;&gt;Delaware&lt;/option&gt;
        '''&lt;option value=&quot;DC&quot;&gt;District Of Columbia&lt;/option&gt;
        '''&lt;option value=&quot;FM&quot;&gt;Federated States Of Micronesia&lt;/option&gt;
        '''&lt;option value=&quot;FL&quot;&gt;Flori [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property States() As String
            Get
                Return ResourceManager.GetString("States", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
