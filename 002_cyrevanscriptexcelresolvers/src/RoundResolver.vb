Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.ui.components
Imports cyrevan.ui.utils

''' <summary>
''' Exported through MEF as IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RoundResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor, and the action
    ''' list is filled in InitializeMetadata.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds a single worksheetfunction action, carrying two Double parameters, to the inherited
    ''' _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_worksheetfunction_round = New action_worksheetfunction_round(Nothing)
        ' Order matters: Execute passes param1 as the number and param2 as the digit count.
        Dim param1 As ElementResolverParameter = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action1.Add(param1)
        Dim param2 As ElementResolverParameter = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action1.Add(param2)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Round"
        End Get
    End Property

    ''' <summary>
    ''' CanHandle checks for this same worksheet function type id, so the declared subject and the
    ''' runtime test match.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

#Region "IElementResolver Interface"
    ''' <summary>
    ''' The shared id lets code refer to this resolver without an instance, and TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.round"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "round"
        End Get
    End Property
#End Region

#Region "Actions"
    Class action_worksheetfunction_round
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is named worksheetfunction, takes a worksheet function subject and yields
            ' a Double, matching the outer resolver's ids.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous element's result has the worksheet function type id,
        ''' and False for anything else.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Because obj is typed Object, the Round call is late bound, and a subject lacking that
        ''' member fails only at run time.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue is never checked, so this always calls the function and never
            ' assigns.
            Dim obj As Object = accessor.prev.result.Obj
            ' Each argument is converted by ParseAccessorParam and then handed over as Object,
            ' unchecked for range or type.
            Dim value1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim value2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Halves round away from zero. For example, Round(2.567, 1) is 2.6, Round(-2.5, 0) is
            ' -3, and Round(1250, -2) is 1300.
            Dim result As Object = obj.Round(value1, value2)

            ' The worksheet result is wrapped as a Double result.
            accessor.result = DoubleType.Result(result)
            ' The accessor is flagged resolved only after its result holds the wrapped Double.
            accessor.resolved = True

            ' The value returned is the same object just stored in accessor.result.
            Return accessor.result
        End Function
    End Class

#End Region
End Class
