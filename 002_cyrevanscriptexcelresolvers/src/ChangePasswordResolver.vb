' Adds a script step that calls ChangePassword, with one Password argument, on an Excel
' allow-edit-range object taken from the previous step. InitializeMetadata registers the single
' action and its parameter. CanHandle accepts the step only when the previous result carries the
' allow-edit-range type id. Execute makes the call and produces an empty result, so the range
' itself is not passed on.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ChangePasswordResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_alloweditrange_changepassword(0)
        a.Add(New ElementResolverParameter("Password", StringType.Id, False))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangePassword"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAllowEditRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changepassword"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changepassword"
        End Get
    End Property

    Public Class action_alloweditrange_changepassword
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' The match is on the previous result's type id alone; the other arguments play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no parameter-count check here: param1 is parsed and passed unconditionally, so
        ''' this action relies on the Password argument being present.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.ChangePassword(p1)
            ' The step yields an empty result, matching the EmptyType result id declared for the
            ' resolver.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
