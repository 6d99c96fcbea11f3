Option Strict On
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BeltaTec.strings", GetType(strings).Assembly)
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
        
        Friend Shared ReadOnly Property _Error() As String
            Get
                Return ResourceManager.GetString("Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property A0done1() As String
            Get
                Return ResourceManager.GetString("A0done1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Accept1() As String
            Get
                Return ResourceManager.GetString("Accept1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Accept2() As String
            Get
                Return ResourceManager.GetString("Accept2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Accepted() As String
            Get
                Return ResourceManager.GetString("Accepted", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Alldone() As String
            Get
                Return ResourceManager.GetString("Alldone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Allholesdone() As String
            Get
                Return ResourceManager.GetString("Allholesdone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Allordownloaded() As String
            Get
                Return ResourceManager.GetString("Allordownloaded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Allornew() As String
            Get
                Return ResourceManager.GetString("Allornew", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Bhnotdone() As String
            Get
                Return ResourceManager.GetString("Bhnotdone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Bholedone() As String
            Get
                Return ResourceManager.GetString("Bholedone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Caldate() As String
            Get
                Return ResourceManager.GetString("Caldate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Checkcable() As String
            Get
                Return ResourceManager.GetString("Checkcable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Choosemode() As String
            Get
                Return ResourceManager.GetString("Choosemode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Complete() As String
            Get
                Return ResourceManager.GetString("Complete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Deldone1() As String
            Get
                Return ResourceManager.GetString("Deldone1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Deldone2() As String
            Get
                Return ResourceManager.GetString("Deldone2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Deleted() As String
            Get
                Return ResourceManager.GetString("Deleted", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Delsure1() As String
            Get
                Return ResourceManager.GetString("Delsure1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Delsure2() As String
            Get
                Return ResourceManager.GetString("Delsure2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Details() As String
            Get
                Return ResourceManager.GetString("Details", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Differ() As String
            Get
                Return ResourceManager.GetString("Differ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DLdone() As String
            Get
                Return ResourceManager.GetString("DLdone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Flds() As String
            Get
                Return ResourceManager.GetString("Flds", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Holesdone() As String
            Get
                Return ResourceManager.GetString("Holesdone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Incomplete() As String
            Get
                Return ResourceManager.GetString("Incomplete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Interrupted1() As String
            Get
                Return ResourceManager.GetString("Interrupted1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Interrupted2() As String
            Get
                Return ResourceManager.GetString("Interrupted2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Interrupted3() As String
            Get
                Return ResourceManager.GetString("Interrupted3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Makesure() As String
            Get
                Return ResourceManager.GetString("Makesure", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Newsite() As String
            Get
                Return ResourceManager.GetString("Newsite", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Nocals() As String
            Get
                Return ResourceManager.GetString("Nocals", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Nodata() As String
            Get
                Return ResourceManager.GetString("Nodata", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Noholes() As String
            Get
                Return ResourceManager.GetString("Noholes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Noprobe() As String
            Get
                Return ResourceManager.GetString("Noprobe", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Nosite() As String
            Get
                Return ResourceManager.GetString("Nosite", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Nosites() As String
            Get
                Return ResourceManager.GetString("Nosites", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Notstable() As String
            Get
                Return ResourceManager.GetString("Notstable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OneTaken() As String
            Get
                Return ResourceManager.GetString("OneTaken", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Probeerr() As String
            Get
                Return ResourceManager.GetString("Probeerr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref1() As String
            Get
                Return ResourceManager.GetString("Ref1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref2() As String
            Get
                Return ResourceManager.GetString("Ref2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Repeat() As String
            Get
                Return ResourceManager.GetString("Repeat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sitegone() As String
            Get
                Return ResourceManager.GetString("Sitegone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sure() As String
            Get
                Return ResourceManager.GetString("Sure", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Takezero() As String
            Get
                Return ResourceManager.GetString("Takezero", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
