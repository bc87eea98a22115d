' Defines the script constants xlXErrorBars and xlYErrorBars, offered on a value whose type id is
' ExcelXlChartItemType.Id and resolving to the fixed integers 10 and 11. In InitializeMetadata
' each resolver adds one nested action_noparam to the inherited _actions list. That action accepts
' an access only when it has zero parameters. It then builds an integer Result, stores it on the
' accessor, flags the accessor resolved and returns the same object. The two classes differ only
' in Name, Id and the integer they produce.
Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can find it without a direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlXErrorBarsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Flagged Constant, in line with ImageKeys returning "constant"; this is the only action the
    ''' class adds to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlXErrorBars"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartItemType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's id without an instance; TypeId below returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted lowercase form: a group segment followed by the lowercased Name, giving
            ' excel.xlchartitem.xlxerrorbars.
            Return "excel.xlchartitem.xlxerrorbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested inside its resolver, so every resolver can name its action action_noparam without a
    ''' name clash.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The last two arguments repeat the enclosing resolver's SubjectTypeIds and
            ' ResultTypeIds; keep them in step if either changes.
            MyBase.New("noparam", attributes, ExcelXlChartItemType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The If wrapper just passes Has0Params through, so this action refuses any use that
            ' has arguments.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A new Result is built on each call; the value 10 is fixed and ignores scope, context
            ' and the subject.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(10)
            ' The result is written to the accessor and also returned, with resolved set, so
            ' callers can read it either way.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlYErrorBarsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlYErrorBars"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartItemType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartitem.xlyerrorbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartItemType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Same flow as the X variant but yields 11; nothing else in the action differs.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(11)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
