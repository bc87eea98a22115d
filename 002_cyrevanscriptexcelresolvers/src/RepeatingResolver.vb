' Reads whether an Excel XPath object is repeating and returns that as a Boolean result. The
' exported resolver registers one action, and its CanHandle accepts a preceding result only when
' that result is typed as an Excel XPath. Execute queries the Repeating property of the wrapped
' object through late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RepeatingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_xpath_repeating(ResolverActionAttributes.ReadWrite))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Repeating"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXPathType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.repeating"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "repeating"
        End Get
    End Property

#Region " actions "

    Public Class action_xpath_repeating
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action key together with the subject and result
            ' type ids, which match SubjectTypeIds and ResultTypeIds on the resolver.
            MyBase.New("xpath", attributes, ExcelXPathType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                If .prev.result.TypeId = ExcelXPathType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not check isSettingValue, so it always performs the read and marks the
            ' element resolved.
            With accessor
                Dim app As Object = .prev.result.Obj
                Dim r As Object = app.Repeating
                ' BooleanType.Result wraps the late-bound value, which is typed only as Object
                ' here, into the script's Boolean result.
                .result = BooleanType.Result(r)
                .resolved = True
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
