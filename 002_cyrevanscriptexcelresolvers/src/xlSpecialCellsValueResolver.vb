' Defines the XlSpecialCellsValue group and four member constants as IElementResolver classes
' exported through MEF. XlSpecialCellsValueResolver, declared between the constants, takes a
' subject of ExcelType.Id and returns a Result carrying only the type id
' ExcelXlSpecialCellsValueType.Id. xlErrorsResolver, xlLogicalResolver, xlNumbersResolver and
' xlTextValuesResolver each declare that id as their subject and return the fixed integers 16, 4,
' 1 and 2. Each class registers a single action_noparam, which resolves only a parameterless
' access by writing its Result to accessor.result and setting accessor.resolved. Group and members
' are linked by matching type ids, not by where each class sits in the file.
Imports System
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Errors member of the group; like the other three constants, it differs only in Name, Id and its
''' integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlErrorsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers its one action with the Constant attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlErrors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject ExcelXlSpecialCellsValueType.Id equals the result type of
    ''' XlSpecialCellsValueResolver, and the nested action constructor receives the same subject and
    ''' result ids.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSpecialCellsValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspecialcellsvalue.xlerrors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Shared "constant" image key, as used by every member constant in the document.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Its own nested action type, separate from the identically named classes nested in the other
    ''' resolvers.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSpecialCellsValueType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for an access without parameters; with any argument it returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(16): a parameterless access leaves 16 in accessor.result
        ''' with accessor.resolved True, and that stored result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(16)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Logical member; same structure, value 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLogicalResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Single action, flagged Constant like the other members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLogical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Same subject type id as the other members of this group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSpecialCellsValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspecialcellsvalue.xllogical"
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
            MyBase.New("noparam", attributes, ExcelXlSpecialCellsValueType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores IntegerType.Result(4), marks the accessor resolved and returns the stored result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Numbers member; same structure, value 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNumbersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSpecialCellsValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspecialcellsvalue.xlnumbers"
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
            MyBase.New("noparam", attributes, ExcelXlSpecialCellsValueType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access that carries arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores IntegerType.Result(1) on the accessor and returns it after flagging the accessor
        ''' resolved.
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
''' Group resolver placed between member classes; subject ExcelType.Id, result
''' ExcelXlSpecialCellsValueType.Id, which is the subject all four members declare.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSpecialCellsValueResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Passes the zero attribute value instead of Constant; its Execute returns a typed Result
    ''' rather than an integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlSpecialCellsValue"
        End Get
    End Property

    ''' <summary>
    ''' This result type id is the one the member constants' SubjectTypeIds and action constructors
    ''' refer to.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSpecialCellsValueType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspecialcellsvalue"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Image key is the group's lowercase name instead of "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlspecialcellsvalue"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Subject ExcelType.Id, result ExcelXlSpecialCellsValueType.Id, in the same order and pair
        ''' as the resolver's own properties.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSpecialCellsValueType.Id)
        End Sub

        ''' <summary>
        ''' Accepts parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Empty Result whose only set field is TypeId = ExcelXlSpecialCellsValueType.Id; it is
        ''' stored on the accessor, flagged resolved and returned, with no integer value attached.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r as New Result()
            r.TypeId = ExcelXlSpecialCellsValueType.Id
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Text-values member, declared after the group resolver; same structure, value 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTextValuesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Single Constant-flagged action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextValues"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the group's subject type id with xlErrorsResolver, xlLogicalResolver and
            ' xlNumbersResolver.
            Return ExcelXlSpecialCellsValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlspecialcellsvalue.xltextvalues"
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
            MyBase.New("noparam", attributes, ExcelXlSpecialCellsValueType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when accessor.Has0Params() holds.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(2) through the same store, flag and return steps as the
        ''' other members.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class
