' Resolves Parameters on a query-table result and passes the parameters value on to the next step
' of a script chain. The single action accepts only a previous result typed ExcelQueryTableType.
' Its Execute reads Parameters from the wrapped object, wraps it with ExcelParametersType.Result,
' stores it on the accessor and flags it resolved. The class derives from
' AbstractExcelCollectionResolver and is exported through MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ParametersResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the only action; the ids it maps between are the same ones SubjectTypeIds and
        ' ResultTypeIds report.
        Dim action_querytable_parameters = New action_querytable_parameters(ResolverActionAttributes.None)
        _actions.Add(action_querytable_parameters)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Parameters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelParametersType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parameters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parameters"
        End Get
    End Property

    '====================== action_querytable_parameters ==========================

    Class action_querytable_parameters
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps from the query-table id to the parameters id under the lowercase subject name.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelParametersType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Previous results of any type other than a query table are declined here.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.Parameters
            ' The wrapped parameters value replaces the accessor's result, so later members
            ' resolve against it.
            accessor.result = ExcelParametersType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
