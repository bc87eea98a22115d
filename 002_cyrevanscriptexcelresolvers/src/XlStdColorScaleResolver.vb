' Publishes one named group of integer constants to the script engine as a family of resolvers,
' each exported through MEF as an IElementResolver. XlStdColorScaleResolver takes a subject of
' type ExcelType.Id and returns a Result that carries only the type id
' ExcelXlStdColorScaleType.Id. The four constant resolvers declare that same id as their subject,
' and each returns one fixed IntegerType value. Every class puts a single action_noparam into the
' inherited _actions list in InitializeMetadata. That action accepts only a parameterless access,
' writes its Result onto the accessor and flags the accessor resolved.
Imports System
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute lets a composition container built on System.ComponentModel.Composition
''' find this class as an IElementResolver; each resolver in the document carries the same attribute
''' on its own.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlColorScaleBlackWhiteResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the only action to the _actions list inherited from AbstractExcelResolver and flags it
    ''' ResolverActionAttributes.Constant; the group resolver XlStdColorScaleResolver passes the
    ''' zero attribute value instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Name is the mixed-case member name, while Id further down is the lowercase dotted path under
    ''' excel.xlstdcolorscale; the two are written out separately and neither is derived from the
    ''' other.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorScaleBlackWhite"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds form the same subject-to-result pair that action_noparam
    ''' hands to its base constructor, so changing one without the other would leave the resolver
    ''' and its action declaring different types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlStdColorScaleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read from the class without an instance; TypeId returns the same
    ''' string for instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlstdcolorscale.xlcolorscaleblackwhite"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All four constants here share the "constant" image key; only the group resolver uses its own
    ''' name as key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested inside each resolver, so every class gets its own distinct action_noparam type and
    ''' the repeated name does not clash.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Arguments go in the order action name, attribute flags, subject type id, result type id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlStdColorScaleType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the access only when accessor.Has0Params() is true; an access with any argument
        ''' gets False, so this action declines it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Yields the integer 3: IntegerType.Result builds the Result, it is stored on
        ''' accessor.result, accessor.resolved is set True, and the function returns what
        ''' accessor.result now holds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Same structure as xlColorScaleBlackWhiteResolver; only Name, Id and the integer chosen in
''' Execute differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlColorScaleGYRResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorScaleGYR"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlStdColorScaleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlstdcolorscale.xlcolorscalegyr"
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
            MyBase.New("noparam", attributes, ExcelXlStdColorScaleType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' For a parameterless access on an ExcelXlStdColorScaleType subject, this leaves
        ''' accessor.result holding IntegerType.Result(2) and accessor.resolved True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Another member of the same group, built the same way and told apart by Name, Id and its value 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlColorScaleRYGResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorScaleRYG"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlStdColorScaleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlstdcolorscale.xlcolorscaleryg"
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
            MyBase.New("noparam", attributes, ExcelXlStdColorScaleType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(1) through the same store, flag and return sequence as the
        ''' other constants.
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
''' Member resolver whose Execute returns 4, the largest value among the four constants in this
''' group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlColorScaleWhiteBlackResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorScaleWhiteBlack"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlStdColorScaleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlstdcolorscale.xlcolorscalewhiteblack"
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
            MyBase.New("noparam", attributes, ExcelXlStdColorScaleType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Records IntegerType.Result(4) on the accessor, marks it resolved and returns the stored
        ''' result.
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
''' Group resolver: its subject is ExcelType.Id, and its result type id,
''' ExcelXlStdColorScaleType.Id, is exactly the subject every constant resolver above declares.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlStdColorScaleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Passes the zero value of ResolverActionAttributes instead of Constant; Execute below returns
    ''' a typed Result with no integer in it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(0)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlStdColorScale"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlStdColorScaleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlstdcolorscale"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Uses the group's own lowercase name as image key rather than the "constant" key of its
    ''' members.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlstdcolorscale"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Subject ExcelType.Id and result ExcelXlStdColorScaleType.Id, the same pair the resolver
        ''' reports through SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlStdColorScaleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds a fresh, empty Result and sets only TypeId, so the value handed back carries the
        ''' group's type id and no integer; it is then stored, flagged resolved and returned the
        ''' same way the constants' results are.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim r as New Result()
            r.TypeId = ExcelXlStdColorScaleType.Id
            accessor.result = r
            accessor.resolved = True
            Execute = accessor.result
        End Function
    End Class

End Class
