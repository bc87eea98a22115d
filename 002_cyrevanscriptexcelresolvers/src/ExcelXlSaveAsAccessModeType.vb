' Exposes the save-as access mode names as script members through MEF exports, in two hops. The
' XlSaveAsAccessMode resolver takes the Excel subject and yields a value typed as the access-mode
' type. The three constant resolvers take that type as their subject and yield an integer. The
' hops connect only because the first resolver's result type id equals the constants' subject type
' id. Each resolver registers one action that runs only when the member is used without arguments;
' it stores its Result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition

''' <summary>
''' The IElementResolver export lets the composition container discover this class with no explicit
''' registration. This is the first hop, from the Excel subject to the access-mode type.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class XlSaveAsAccessModeResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' This type resolver builds its single action with attribute value 0, while the constant
        ' resolvers below pass 128. Keep that split when adding members of either kind.
        Dim action1 As New action_noparam(0)
        _actions.Add(action1)
    End Sub
    ''' <summary>
    ''' Name is the member text a script writes after its subject. The constants below use their own
    ''' names under this one.
    ''' </summary>
    Overrides ReadOnly Property Name As String
        Get
            Return "XlSaveAsAccessMode"
        End Get
    End Property
    ''' <summary>
    ''' This result type id must match the SubjectTypeIds of xlNoChange, xlExclusive and xlShared.
    ''' Otherwise those constants cannot be applied to the value this resolver yields.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSaveAsAccessModeType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id is shared so other code can reach it without an instance. Each constant id below is this
    ''' string plus a dot and the constant's lower-case name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveasaccessmode"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the instance and static views of the id stay identical.
    ''' </summary>
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The type resolver has its own image key, while every constant resolver in this file uses
    ''' "constant".
    ''' </summary>
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlsaveasaccessmode"
        End Get
    End Property

    ''' <summary>
    ''' This action belongs to this resolver only. Each class in the file nests its own
    ''' action_noparam, so the repeated name does not clash.
    ''' </summary>
    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The base constructor takes the action name, the attributes, then the subject and
            ' result type ids. These ids repeat the outer SubjectTypeIds and ResultTypeIds, so
            ' change both places together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSaveAsAccessModeType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' Only a bare member access qualifies. A use with one or more arguments is declined by
            ' this action.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' The result holds a type id and no value. It exists only to act as the subject for
            ' the constant lookup.
            Dim res As New common.Result With {.TypeId = ExcelXlSaveAsAccessModeType.Id}

            ' The result is stored on the accessor before resolved is set, and the method returns
            ' that same stored object.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This is a constant resolver: its subject is the access-mode type yielded above, and its result
''' is a plain integer.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlNoChangeResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Attribute value 128 is the one every constant resolver in these files passes.
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlNoChange"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveAsAccessModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted path is the parent id "excel.xlsaveasaccessmode" followed by the
            ' lower-case constant name.
            Return "excel.xlsaveasaccessmode.xlnochange"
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
            ' The subject is the access-mode type and the result is the integer type, mirroring
            ' the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlSaveAsAccessModeType.Id, common.IntegerType.Id)
        End Sub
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

            ' xlNoChange yields 1. The three constants here map to 1, 3 and 2, so each name gets a
            ' distinct number.
            Dim res As common.Result = common.IntegerType.Result(1)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same shape as xlNoChangeResolver; only Name, Id and the integer the action produces differ.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlExclusiveResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlExclusive"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveAsAccessModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveasaccessmode.xlexclusive"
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
            MyBase.New("noparam", attributes, ExcelXlSaveAsAccessModeType.Id, common.IntegerType.Id)
        End Sub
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

            ' xlExclusive yields 3, the highest of this file's three values.
            Dim res As common.Result = common.IntegerType.Result(3)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This constant follows the same pattern, with its own name, id and value.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlSharedResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlShared"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveAsAccessModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveasaccessmode.xlshared"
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
            MyBase.New("noparam", attributes, ExcelXlSaveAsAccessModeType.Id, common.IntegerType.Id)
        End Sub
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

            ' xlShared yields 2, between xlNoChange's 1 and xlExclusive's 3.
            Dim res As common.Result = common.IntegerType.Result(2)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
