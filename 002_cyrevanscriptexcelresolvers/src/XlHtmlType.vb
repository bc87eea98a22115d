' Provides the XlHtmlType group of script constants, following the same two-level pattern.
' XlHtmlTypeResolver takes an Excel subject and returns an empty Result typed
' ExcelXlHtmlTypeType.Id. Four member resolvers take that type as their subject and return the
' integers 1, 3, 2 and 0. Every class is exported as an IElementResolver and registers one nested
' noparam action. That action rejects any access with parameters, stores its Result on the
' accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member resolver whose action yields the integer 1. It applies only to subjects of type
''' ExcelXlHtmlTypeType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHtmlCalcResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action flagged HasNoParam; the group resolver in this file registers with None
        ' instead.
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHtmlCalc"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Dotted id nested under excel.xlhtmltype, the Id returned by XlHtmlTypeResolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhtmltype.xlhtmlcalc"
        End Get
    End Property

    ''' <summary>
    ''' Because of VB case-insensitivity, XlHtmlCalcResolver refers to this class, so TypeId and Id
    ''' return the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHtmlCalcResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments in order are the action name, attributes, subject type id and result type
            ' id. They mirror the outer class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlHtmlTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when the accessor reports zero parameters; any argument list makes this action
        ''' decline.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Fixed value 1. No input, scope or context changes it.
            rv = IntegerType.Result(1)

            ' Setting both result and resolved on the accessor, and not only returning the value,
            ' keeps the accessor's state consistent with the returned object.
            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose action yields the integer 3, the largest value in this group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHtmlChartResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHtmlChart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhtmltype.xlhtmlchart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHtmlChartResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHtmlTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' For example, a parameterless access on the group placeholder reaches this method and
        ''' returns IntegerType.Result(3) with resolved set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            rv = IntegerType.Result(3)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose action yields the integer 2. It is built the same way as the Calc and
''' Chart resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHtmlListResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHtmlList"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhtmltype.xlhtmllist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHtmlListResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHtmlTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same parameterless check as the other members, so an access with arguments is not
        ''' resolved here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            rv = IntegerType.Result(2)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose action yields the integer 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHtmlStaticResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHtmlStatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhtmltype.xlhtmlstatic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHtmlStaticResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlHtmlTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Fixed value 0, returned wrapped in IntegerType.Result like the other members'
            ' values.
            rv = IntegerType.Result(0)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Group resolver for XlHtmlType. Its result type ExcelXlHtmlTypeType.Id is the subject type
''' declared by the four member resolvers above, which links them to the Excel root.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlHtmlTypeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Registers with None, unlike the HasNoParam used by every member in this file.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlHtmlType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlHtmlTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhtmltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHtmlTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlhtmltype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is ExcelType and result is the group type, the reverse of the members'
            ' direction.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlHtmlTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' An empty Result tagged with the group type id; it carries no value and exists so the
            ' member resolvers have a subject whose type matches theirs.
            rv = New Result()
            rv.TypeId = ExcelXlHtmlTypeType.Id

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
