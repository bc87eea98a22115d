' Defines the XlSourceType group and one of its constants as resolvers exported through MEF as
' IElementResolver. XlSourceTypeResolver takes a subject of ExcelType.Id and returns a Result that
' carries only the type id ExcelXlSourceTypeType.Id. xlSourceSheetResolver declares that id as its
' subject and answers with the integer 1. Both register one action_noparam in InitializeMetadata;
' it handles only parameterless access, stores its Result on the accessor and marks the accessor
' resolved.
Imports System
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlSourceSheetResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action, flagged Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSourceSheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject ExcelXlSourceTypeType.Id is the result type of XlSourceTypeResolver below, and the
    ''' nested action repeats the same subject and result pair.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSourceTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsourcetype.xlsourcesheet"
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
            MyBase.New("noparam", attributes, ExcelXlSourceTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for an access with no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores IntegerType.Result(1) in accessor.result, sets accessor.resolved, and returns the
        ''' stored result.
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
''' Group resolver whose result type id is the subject of xlSourceSheetResolver above and of
''' xlSourceWorkbookResolver elsewhere in the document.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSourceTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Passes the zero attribute value rather than Constant; Execute returns a typed Result without
    ''' an integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlSourceType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSourceTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsourcetype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Image key is the group's lowercase name, not "constant".
            Return "xlsourcetype"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSourceTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Creates an empty Result whose only set field is TypeId = ExcelXlSourceTypeType.Id, then
        ''' records and returns it the same way the constant resolvers do.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r as New Result()
            r.TypeId = ExcelXlSourceTypeType.Id
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class
