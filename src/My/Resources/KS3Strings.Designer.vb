Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class KS3Strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CalmeNex.KS3Strings", GetType(KS3Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Activation.
        '</summary>
        Friend Shared ReadOnly Property Activation() As String
            Get
                Return ResourceManager.GetString("Activation", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Enter the text which you want to speak!.
        '</summary>
        Friend Shared ReadOnly Property EnterText() As String
            Get
                Return ResourceManager.GetString("EnterText", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Speak.
        '</summary>
        Friend Shared ReadOnly Property Speak() As String
            Get
                Return ResourceManager.GetString("Speak", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Voice.
        '</summary>
        Friend Shared ReadOnly Property Voice() As String
            Get
                Return ResourceManager.GetString("Voice", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
