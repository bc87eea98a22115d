' Exposes an Excel application's ConvertFormula call as a scriptable member on values typed as
' Excel applications. The class is exported through MEF as an IElementResolver, so a composition
' container can discover it. InitializeMetadata registers one nested action with five named
' parameters, and the properties report the member name, subject type and result type. At run time
' CanHandle checks that the previous value in the accessor chain is an Excel application. Execute
' then picks the call overload from the number of arguments the script supplied and stores the
' wrapped result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
    Public Class ConvertFormulaResolver
    Inherits AbstractExcelResolver


#Region "Actions"
    Protected Overrides Sub InitializeMetadata()

        ' The action is created with no special attributes. Parameters are added in the order
        ' Formula, FromReferenceStyle, ToReferenceStyle, ToAbsolute, RelativeTo, which matches
        ' param1 to param5 in Execute, so reordering these lines would misdescribe the arguments.
        Dim action_application_convertformula As New action_application_convertformula(ResolverActionAttributes.None)
        Dim prm_application_convertformula_1 As New ElementResolverParameter("Formula", ObjectType.Id)
        action_application_convertformula.Add(prm_application_convertformula_1)
        ' Only FromReferenceStyle is typed as an Excel reference style; the other four parameters
        ' accept any object.
        Dim prm_application_convertformula_2 As New ElementResolverParameter("FromReferenceStyle", ExcelXlReferenceStyleType.Id)
        action_application_convertformula.Add(prm_application_convertformula_2)

        Dim prm_application_convertformula_3 As New ElementResolverParameter("ToReferenceStyle", ObjectType.Id)
        action_application_convertformula.Add(prm_application_convertformula_3)

        Dim prm_application_convertformula_4 As New ElementResolverParameter("ToAbsolute", ObjectType.Id)
        action_application_convertformula.Add(prm_application_convertformula_4)

        Dim prm_application_convertformula_5 As New ElementResolverParameter("RelativeTo", ObjectType.Id)
        action_application_convertformula.Add(prm_application_convertformula_5)

        ' The parameters above are attached only to the local action, so nothing reaches the
        ' resolver until the action is added to the inherited _actions collection.
        _actions.Add(action_application_convertformula)

    End Sub

#End Region


#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ConvertFormula"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the key can be read without an instance; TypeId below returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.convertformula"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ConvertFormulaResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "convertformula"
        End Get
    End Property

#End Region


#Region "Action Definitions"

    ''' <summary>
    ''' The base constructor receives the accessor name "application" plus the same subject and
    ''' result type ids that the resolver's properties report.
    ''' </summary>
    Public Class action_application_convertformula
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Boolean

            ' Matching is by type id only: the value produced by the preceding step must be an
            ' Excel application. accessor.prev must be set, or reading its result throws.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object

            ' Branches are tested from two arguments upward and the first match wins. For example,
            ' a script passing a formula and a reference style takes this branch and calls
            ' ConvertFormula(Formula, FromReferenceStyle). With any other count no branch runs,
            ' resolved is left unchanged, and whatever accessor.result already held is returned.
            If accessor.Has2Params Then
                Dim application As Object = accessor.prev.result.Obj
                Dim Formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim FromReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' application is typed Object, so ConvertFormula is bound at run time against
                ' whatever object the previous step produced.
                Dim retVal = application.ConvertFormula(Formula, FromReferenceStyle)
                ' The return value is wrapped as a generic object result rather than a narrower
                ' type, matching ResultTypeIds.
                accessor.result = ObjectType.Result(retVal)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim application As Object = accessor.prev.result.Obj
                Dim Formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim FromReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim retVal = application.ConvertFormula(Formula, FromReferenceStyle, ToReferenceStyle)
                accessor.result = ObjectType.Result(retVal)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim application As Object = accessor.prev.result.Obj
                Dim Formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim FromReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ToAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim retVal = application.ConvertFormula(Formula, FromReferenceStyle, ToReferenceStyle, ToAbsolute)
                accessor.result = ObjectType.Result(retVal)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim application As Object = accessor.prev.result.Obj
                Dim Formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim FromReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToReferenceStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ToAbsolute As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RelativeTo As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim retVal = application.ConvertFormula(Formula, FromReferenceStyle, ToReferenceStyle, ToAbsolute, RelativeTo)
                accessor.result = ObjectType.Result(retVal)
                accessor.resolved = True
            End If

            ' The same value is stored on the accessor and returned, so callers can read it from
            ' either place.
            Return accessor.result

        End Function

    End Class

#End Region


End Class
