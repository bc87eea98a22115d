Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF export as IElementResolver, so the composition container can find this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasTextResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one text-frame action, the only subject path for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_textframe2_hastext = New action_textframe2_hastext(0)
        _actions.Add(action_textframe2_hastext)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Unlike most resolvers here, the result type is OfficeMsoTriStateType, not BooleanType. The
    ''' action's base constructor and its Execute wrapping must use the same id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.hastext"
        End Get
    End Property

    ''' <summary>
    ''' Reuses the shared Id, so TypeId and the type-level key match.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hastext"
        End Get
    End Property

    Class action_textframe2_hastext
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The "textframe2" label and the text-frame and tri-state ids passed here mirror the
            ' resolver's declared subject and result.
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a text-frame result from the previous step. Any other type id returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Read-only action: there is no set branch, so the value is always read from HasText on
        ''' the text-frame object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.HasText
            ' Wrapped with OfficeMsoTriStateType.Result rather than BooleanType, so the result
            ' carries the tri-state type id declared in ResultTypeIds.
            accessor.result = OfficeMsoTriStateType.Result(result)
            accessor.resolved = True
            ' Returns the result just stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
