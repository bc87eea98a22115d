Imports System.ComponentModel.Composition

''' <summary>
''' Group resolver for axis scale type. It maps the spreadsheet type to ExcelXlScaleTypeType, the
''' subject of xlScaleLinear and xlScaleLogarithmic.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class XlScaleTypeResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers a single action in the inherited _actions list, so the group can only be resolved
    ''' through the parameterless path defined below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Passes 0 as the action attributes, the same value the save-conflict group uses, while
        ' the two constant resolvers below pass 128.
        Dim action1 As New action_noparam(0)
        _actions.Add(action1)
    End Sub
    ''' <summary>
    ''' Name keeps mixed case while Id is all lowercase; the two are separate literals, so a rename
    ''' must change both.
    ''' </summary>
    Overrides ReadOnly Property Name As String
        Get
            Return "XlScaleType"
        End Get
    End Property
    ''' <summary>
    ''' The result is the scale group type, which is exactly the subject type that xlScaleLinear and
    ''' xlScaleLogarithmic declare.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlScaleTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the spreadsheet type, so this group is looked up on a spreadsheet element,
    ''' one level above the constants.
    ''' </summary>
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The constant Ids below repeat this prefix as literal text, so a change here must be
            ' copied into each of them.
            Return "excel.xlscaletype"
        End Get
    End Property
    ''' <summary>
    ''' Forwards to the shared Id, so instance and shared lookups always agree on one string.
    ''' </summary>
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Unlike the constants, which all use "constant", the group uses its own lowercased name as
    ''' its image key.
    ''' </summary>
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlscaletype"
        End Get
    End Property

    ''' <summary>
    ''' Parameterless action that turns a spreadsheet subject into a value of the scale group type.
    ''' </summary>
    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Subject and result repeat SubjectTypeIds and ResultTypeIds above; changing only one
            ' pair would make the action and its resolver disagree.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlScaleTypeType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only accessors without parameters; with one or more parameters this action
        ''' returns False.
        ''' </summary>
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' Carries only the group type id, with no integer value.
            Dim res As New common.Result With {.TypeId = ExcelXlScaleTypeType.Id}

            ' Storing the result first means that when resolved becomes True the accessor already
            ' holds this call's result.
            accessor.result = res
            accessor.resolved = True
            ' Returns what the accessor now stores rather than the local variable, so the caller
            ' sees the same object the accessor keeps.
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Constant resolver whose value is negative, unlike every other constant in these files.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlScaleLinearResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Constant resolvers register one action built with 128, not the 0 used by the group above.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    ''' <summary>
    ''' The Id below is this name lowercased after the group prefix: "xlScaleLinear" becomes
    ''' "excel.xlscaletype.xlscalelinear".
    ''' </summary>
    Overrides ReadOnly Property Name As String
        Get
            Return "xlScaleLinear"
        End Get
    End Property
    ''' <summary>
    ''' Resolves to a plain integer rather than to the group type, so the value arrives as a number.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the group type, so this constant applies to a result of XlScaleTypeResolver
    ''' rather than directly to the spreadsheet type.
    ''' </summary>
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlScaleTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Must start with the group Id text "excel.xlscaletype", then a dot and the lowercased
            ' name.
            Return "excel.xlscaletype.xlscalelinear"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' All five constants in these files share the "constant" image key.
    ''' </summary>
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject is the group type and the result is the integer type, matching the
            ' properties above.
            MyBase.New("noparam", attributes, ExcelXlScaleTypeType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' Declines when any parameter is present.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Ignores the subject, scope and context, and gives the same integer on every call.
        ''' </summary>
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' Must equal the spreadsheet's value for xlScaleLinear. Both scale constants are
            ' negative, so the integer result must keep the sign: -4132 here and -4133 for
            ' logarithmic, one apart.
            Dim res As common.Result = common.IntegerType.Result(-4132)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Constant resolver for the logarithmic scale; it matches xlScaleLinearResolver in every member
''' except its name, Id and integer value.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlScaleLogarithmicResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Uses the same 128 attributes as the other constants.
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlScaleLogarithmic"
        End Get
    End Property
    ''' <summary>
    ''' Like the linear constant, the result is the integer type and not the group type.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject with xlScaleLinear, so both constants hang off the same group
            ' result.
            Return ExcelXlScaleTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the same pattern: group prefix, a dot, then "xlScaleLogarithmic" lowercased.
            Return "excel.xlscaletype.xlscalelogarithmic"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlScaleTypeType.Id, common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only for a parameterless accessor; any parameter makes it return False.
        ''' </summary>
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Like the linear constant, it ignores every argument and gives the same integer on every
        ''' call.
        ''' </summary>
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlScaleLogarithmic is -4133, one below xlScaleLinear. A lost sign would give 4133, a
            ' different number.
            Dim res As common.Result = common.IntegerType.Result(-4133)

            ' The same order as the other actions: store the result, flag it resolved, then return
            ' the stored object.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
