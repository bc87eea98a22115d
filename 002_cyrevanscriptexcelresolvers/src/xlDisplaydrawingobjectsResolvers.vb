' Exposes an XlDisplayDrawingObjects property on Excel-typed values, together with three integer
' constants of that property's type: xlDisplayShapes (-4104), xlHide (3) and xlPlaceholders (2).
' The property resolver takes an ExcelType subject and returns a Result tagged with
' ExcelXlDisplayDrawingObjectsType.Id, and that id is the subject type that each constant resolver
' declares. This links the property's value to the constants. Every class is a MEF
' IElementResolver export whose InitializeMetadata registers exactly one action. That action's
' CanHandle admits only accessors whose Has0Params is true, and its Execute stores the result on
' the accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlDisplayDrawingObjectsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only resolver in this file registered with Property_V_G; the three below use
        ' Constant.
        Dim action = New action_noparam(ResolverActionAttributes.Property_V_G)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDisplayDrawingObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This result type id is the same id the three constant resolvers below return from
            ' SubjectTypeIds, which is what chains the property to its constants.
            Return ExcelXlDisplayDrawingObjectsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is a plain ExcelType value, whereas the constants below take the
            ' drawing-objects type as their subject.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The constants' Ids below all extend this string with a dot and their own lowercase
            ' name.
            Return "excel.xldisplaydrawingobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This image key is specific to this resolver; each constant in this file uses
            ' "constant" instead.
            Return "xldisplaydrawingobjects"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlDisplayDrawingObjectsType, in the same order and
            ' with the same ids as SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDisplayDrawingObjectsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' This admits only accessors with Has0Params true, the same test every action in this
            ' file uses.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' A new Result is built on each call rather than through IntegerType.Result, and only
            ' its TypeId is assigned.
            result = New Result()
            result.TypeId = ExcelXlDisplayDrawingObjectsType.Id

            ' The result is stored on the accessor and flagged resolved before being returned, the
            ' same sequence the constant actions follow.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class xlDisplayShapesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant, unlike the property resolver's Property_V_G action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDisplayShapes"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the drawing-objects type that XlDisplayDrawingObjectsResolver
            ' produces, not ExcelType.
            Return ExcelXlDisplayDrawingObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' For example, "excel.xldisplaydrawingobjects" plus ".xldisplayshapes" gives this Id.
            Return "excel.xldisplaydrawingobjects.xldisplayshapes"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids are in constructor order and must match SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlDisplayDrawingObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' The negative integer -4104 is passed to IntegerType.Result exactly as written.
            result = IntegerType.Result(-4104)

            ' The accessor holds the same Result object that is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class xlHideResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHide"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This declares the same drawing-objects subject type as xlDisplayShapesResolver, so
            ' both constants attach to the property's value.
            Return ExcelXlDisplayDrawingObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id follows the same pattern: the property Id plus ".xlhide".
            Return "excel.xldisplaydrawingobjects.xlhide"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDisplayDrawingObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' This accepts only accessors whose Has0Params is true.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' xlHide always yields 3, whatever the scope or context.
            result = IntegerType.Result(3)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class xlPlaceholdersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Like the other constants, this registers a single Constant-flagged action.
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPlaceholders"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This uses the same subject type as xlHide and xlDisplayShapes.
            Return ExcelXlDisplayDrawingObjectsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldisplaydrawingobjects.xlplaceholders"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDisplayDrawingObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' This accepts only accessors whose Has0Params is true.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' xlPlaceholders yields 2, the same integer as xlZero in the blanks-as resolvers; the
            ' two stay distinct through their Id and subject type.
            result = IntegerType.Result(2)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
