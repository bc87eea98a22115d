' Lets a script read or assign the EmailSubject of an Excel hyperlink as a string element. The
' resolver class only supplies lookup metadata. Its nested action does the work: CanHandle accepts
' a step only when the previous step produced a hyperlink. Execute then writes or reads the
' property on that COM object through late binding.
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EmailSubjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the resolver's single action with default attributes; every request for this
        ' element goes through it.
        Dim action_hyperlink_emailsubject As New action_hyperlink_emailsubject(ResolverActionAttributes.default)
        _actions.Add(action_hyperlink_emailsubject)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EmailSubject"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject and result ids here are the same ones passed to the action constructor,
            ' so the metadata agrees with what the action accepts and produces.
            Return ExcelHyperlinkType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.emailsubject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EmailSubjectResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "emailsubject"
        End Get
    End Property

    Public Class action_hyperlink_emailsubject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to the "hyperlink" keyword, taking a hyperlink subject and yielding
            ' a string.
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelHyperlinkType.Id) Then
                Return True
            End If
            ' Nothing converts to False for a Boolean return, so a subject of any other type, such
            ' as a worksheet, declines the step.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' The incoming string goes through ScriptUtils.UndoubleQuotes before it is
                ' assigned.
                Dim eSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                ' Assignment on an Object variable is late-bound, so Excel's member is looked up
                ' at run time rather than checked when compiling.
                xo.EmailSubject = eSubject
                ' A set returns the hyperlink itself, not the new text, so a chained step still
                ' targets the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eSubject As Object = xo.EmailSubject

                ' The raw COM value is wrapped by StringType.Result so later steps see a
                ' string-typed result.
                accessor.result = StringType.Result(eSubject)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
