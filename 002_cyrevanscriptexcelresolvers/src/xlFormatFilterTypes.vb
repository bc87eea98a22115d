' Exposes an Excel format-filter enumeration to the script engine through three MEF-exported
' IElementResolver classes. XlFormatFilterTypesResolver, declared last, resolves on an Excel
' subject and returns a valueless Result typed as ExcelXlFormatFilterTypesType.Id.
' xlFilterTopPercentResolver and xlFilterTopResolver take that type id as subject and answer with
' the constant integers 3 and 1. Each resolver holds a single nested action that accepts only
' parameterless access, stores its Result on the accessor, marks it resolved and returns it.
' Declaration order in the file has no effect on how the resolvers link; only the matching type
' ids do.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Constant resolver; like every resolver here, it keeps no state beyond the action added in
''' InitializeMetadata.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlFilterTopPercentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' GetProperty marks this as a constant member, matching the other leaf resolver; the
        ' parent registers with NoAttributes.
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterTopPercent"
        End Get
    End Property

    ''' <summary>
    ''' Integer result type, consistent with IntegerType.Result in Execute and with the result id
    ''' passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Links this constant to the enumeration object produced by XlFormatFilterTypesResolver, whose
    ''' ResultTypeIds is this same id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormatFilterTypesType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    ''' <summary>
    ''' Built as the parent id followed by the lowercase member name, the same pattern
    ''' XlFormatFilterTypesResolver's Id starts.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatfiltertypes.xlfiltertoppercent"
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
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Subject and result ids here must mirror SubjectTypeIds and ResultTypeIds above, or
            ' the action and its resolver would disagree on types.
            MyBase.New("noparam", attributes, ExcelXlFormatFilterTypesType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only an accessor with no parameters is handled; any supplied argument gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value is fixed at 3 and does not depend on scope, context or any Excel state.
            Dim value As Result = IntegerType.Result(3)
            accessor.result = value
            ' Returning accessor.result rather than the local gives the caller the object now held
            ' on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' Second constant of the enumeration; only its name, id and returned integer differ from
''' xlFilterTopPercentResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlFilterTopResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Same subject type as xlFilterTopPercentResolver, so both constants are reached from one
    ''' enumeration value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormatFilterTypesType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' Shares the parent prefix; because the member names differ only by a suffix, the two
            ' constant ids differ only in their last segment.
            Return "excel.xlformatfiltertypes.xlfiltertop"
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
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormatFilterTypesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Fixed value 1 for this member, distinct from the 3 returned by
            ' xlFilterTopPercentResolver.
            Dim value As Result = IntegerType.Result(1)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' Parent resolver for the enumeration, taking the Excel object as its subject.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlFormatFilterTypesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NoAttributes distinguishes this registration from the GetProperty used by both constant
        ' resolvers.
        Dim action As New action_noparam(ResolverActionAttributes.NoAttributes)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "XlFormatFilterTypes"
        End Get
    End Property

    ''' <summary>
    ''' This result id is the subject id of both constant resolvers; renaming it on one side alone
    ''' breaks the chain.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFormatFilterTypesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatfiltertypes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Own image key, unlike the shared "constant" key of the members.
            Return "xlformatfiltertypes"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Subject is the Excel type and result the enumeration type, the reverse direction of
            ' the ids in the constant resolvers' actions.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFormatFilterTypesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A new Result with a TypeId and no value stands for the enumeration itself; its
            ' TypeId is what the constant resolvers match as subject.
            Dim value As Result = New Result()
            value.TypeId = ExcelXlFormatFilterTypesType.Id
            accessor.result = value
            ' Marked resolved in the same way as the constants, after the result is stored.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class
