' Exposes a font's NameAscii as a readable and writable script property. The single action is
' selected when the previous step's result has the font2 type id. Execute either assigns a new
' value and hands the same font back for chaining, or reads the value and returns it as a string.
' InitializeMetadata registers that action with no parameters, and the remaining properties give
' the resolver's name, type ids and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class NameAsciiResolver
    Inherits AbstractOfficeResolver
   
    Public Class action_font2_nameascii
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, StringType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeFont2Type.id) Then
                Return True
            End If
            Return False
        End Function
    
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue()) Then
                ' On assignment, UndoubleQuotes strips the quoting from the script value before it
                ' is stored, so a quoted literal sets only its inner text.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.NameAscii = value
                ' The result is the previous step's font result itself, not the assigned string,
                ' so further accessors continue on the same font.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.NameAscii
                ' In read mode the property value is converted with CStr and wrapped as a string
                ' result, matching the declared result type.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True                      
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2_nameascii_0 = New action_font2_nameascii(ResolverActionAttributes.None)
        _actions.Add(action_font2_nameascii_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "NameAscii"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.nameascii"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "nameascii"
        End Get
    End Property
End Class
