' Defines the XlSpeakDirection group and its two constants as MEF-exported IElementResolver
' classes. XlSpeakDirectionResolver is accessed on ExcelType.Id and hands back a Result whose only
' set field is TypeId = ExcelXlSpeakDirectionType.Id. xlSpeakByColumnsResolver and
' xlSpeakByRowsResolver take that id as their subject and return the integers 1 and 0. Each class
' puts one action_noparam into _actions during InitializeMetadata. That action resolves only
' accesses with no parameters, by setting accessor.result and accessor.resolved.
Imports System
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' By-columns member; same shape as xlSpeakByRowsResolver apart from Name, Id and the integer
''' returned.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSpeakByColumnsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, flagged Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSpeakByColumns"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' ExcelXlSpeakDirectionType.Id is the result type of XlSpeakDirectionResolver below; the
    ''' action constructor passes the same id as its subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSpeakDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspeakdirection.xlspeakbycolumns"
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
    ''' Each resolver nests its own action_noparam; this one is bound to
    ''' ExcelXlSpeakDirectionType.Id as subject and IntegerType.Id as result.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSpeakDirectionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the accessor has zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Returns IntegerType.Result(1): for a parameterless access, accessor.result ends up
        ''' holding 1 and accessor.resolved is True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' By-rows member; its value is 0 rather than 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSpeakByRowsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSpeakByRows"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSpeakDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspeakdirection.xlspeakbyrows"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSpeakDirectionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any argument makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Result(0) is the explicit value of this constant; it is stored, flagged resolved and
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(0)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Group resolver: subject ExcelType.Id, result ExcelXlSpeakDirectionType.Id, which is the id both
''' member constants above take as subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSpeakDirectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Passes the zero attribute value instead of Constant; Execute below yields a typed Result
    ''' rather than an integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlSpeakDirection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSpeakDirectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspeakdirection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The group's lowercase name serves as image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlspeakdirection"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Subject and result follow the same order and values as SubjectTypeIds and ResultTypeIds
        ''' above.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSpeakDirectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Empty Result with only TypeId set to ExcelXlSpeakDirectionType.Id, stored on the
        ''' accessor, flagged resolved and returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r as New Result()
            r.TypeId = ExcelXlSpeakDirectionType.Id
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class
