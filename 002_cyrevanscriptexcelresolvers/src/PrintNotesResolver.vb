' Exports, through MEF, a resolver that lets a script read or write the PrintNotes setting of an
' Excel page setup object. InitializeMetadata registers a single action. That action accepts only
' when the preceding element in the chain resolved to the page-setup type. It then either assigns
' the supplied value to the property or returns the property's current value as a boolean result.
' The Name, type-id and image-key properties describe the resolver to its host.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PrintNotesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes 0 as the action attributes; this action is the only one the resolver registers,
        ' so it is the sole route through which PrintNotes is handled.
        _actions.Add(New action_pagesetup_printnotes(0))
    End Sub

#Region "element resolver action"
    Public Class action_pagesetup_printnotes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous result; resolver, scope and
            ' context are not consulted.
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ls As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objOfPrev = accessor.prev.result.Obj
                objOfPrev.PrintNotes = ls
                ' On a write the result stays the page setup itself rather than the written value,
                ' so further steps in the chain continue on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objOfPrev = accessor.prev.result.Obj
                Dim objReadOnly = objOfPrev.PrintNotes
                accessor.result = BooleanType.Result(objReadOnly)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
#End Region


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintNotes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id

        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printnotes"
        End Get
    End Property
    Public ReadOnly Overrides Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "printnotes"
        End Get
    End Property
End Class
