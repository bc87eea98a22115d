' Exposes the vertical-alignment constants to scripts as a two-step chain. XlVAlignResolver turns
' an Excel-typed subject into a payload-free Result tagged ExcelXlVAlignType.Id. Five value
' resolvers (Bottom, Center, Distributed, Justify, Top) accept that tagged subject and return
' fixed integers. Every class registers one nested action_noparam in InitializeMetadata, and that
' action's constructor mirrors the resolver's subject and result type ids. Each action accepts
' only when accessor.Has0Params is true. On Execute it stores its Result in accessor.result, sets
' accessor.resolved and returns the stored object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' This is a value resolver: its SubjectTypeIds names the category type that XlVAlignResolver
''' produces, and that shared id is what links the two steps.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlVAlignBottomResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant is passed here and by every value resolver in this file. XlVAlignResolver
        ' passes None instead.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps the mixed-case spelling. The Id below is the lowercased form, prefixed by
            ' the category id.
            Return "xlVAlignBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the category id "excel.xlvalign" plus a dot and the lowercased Name. The
            ' prefix is a literal, so renaming the category id leaves every value id here to be
            ' edited by hand.
            Return "excel.xlvalign.xlvalignbottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The value resolvers share the generic "constant" image key, while the category
            ' resolver uses its own "xlvalign" key.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject-then-result order matches SubjectTypeIds and ResultTypeIds above. The
            ' two must be changed together.
            MyBase.New("noparam", attributes, ExcelXlVAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' This is the only action the class registers. Any access for which Has0Params is
            ' false is declined here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Worked case: a parameterless access yields IntegerType.Result(-4107). The negative
            ' literal goes into the Result as written, with no lookup, range check or conversion.
            Dim res As Result = IntegerType.Result(-4107) ' xlVAlignBottom = -4107
            ' The result is written to the accessor and the resolved flag is set before returning.
            ' The caller therefore receives the same object through both the return value and
            ' accessor.result.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' This class has the same shape as the bottom resolver. Only Name, Id and the integer differ, and
''' a copy for a new constant must change all three together.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlVAlignCenterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlVAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlvalign.xlvaligncenter"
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
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' As in every value action here, ExcelXlVAlignType.Id comes in and IntegerType.Id goes
            ' out, matching this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlVAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' With arguments, this single action declines, so no other path in this class can
            ' resolve the access.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4108). The accessor then holds
            ' this object and is marked resolved.
            Dim res As Result = IntegerType.Result(-4108) ' xlVAlignCenter = -4108
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This value resolver for the distributed setting has the same subject type as its siblings, so
''' all five hang off one category value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlVAlignDistributedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlVAlignDistributed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' All five value ids share the literal prefix "excel.xlvalign.", and this one appends
            ' the lowercased Name.
            Return "excel.xlvalign.xlvaligndistributed"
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
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlVAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4117), passed through unchanged.
            Dim res As Result = IntegerType.Result(-4117) ' xlVAlignDistributed = -4117
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This value resolver for the justify setting follows the same pattern as the others.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlVAlignJustifyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlVAlignJustify"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlvalign.xlvalignjustify"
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
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This constructor mirrors the resolver's declared types. If it names a different
            ' subject type, the action and resolver disagree about what they apply to.
            MyBase.New("noparam", attributes, ExcelXlVAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4130).
            Dim res As Result = IntegerType.Result(-4130) ' xlVAlignJustify = -4130
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' This is the category step. Its ResultTypeIds equals the SubjectTypeIds of the five value
''' resolvers in this file, and that equality must hold if either type id is renamed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlVAlignResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None here versus Constant on the value resolvers: this step's result carries no literal
        ' payload.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlVAlign"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlvalign"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This image key is specific to the category, unlike the shared "constant" key of the
            ' value resolvers.
            Return "xlvalign"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Here ExcelType.Id comes in and ExcelXlVAlignType.Id goes out. The value actions take
            ' that second id as their input, which forms the chain.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlVAlignType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A fresh Result is built on every call with only TypeId set. No integer is stored, so
            ' the type tag alone lets the next access reach a constant.
            Dim res As New Result
            res.TypeId = ExcelXlVAlignType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This is the last value resolver in the chain, with Top's own Name, Id and integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlVAlignTopResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlVAlignTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlVAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlvalign.xlvaligntop"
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
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Like the other value actions, it declares ExcelXlVAlignType.Id as its subject and
            ' IntegerType.Id as its result.
            MyBase.New("noparam", attributes, ExcelXlVAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(-4160), the most negative of the
            ' five values in this file.
            Dim res As Result = IntegerType.Result(-4160) ' xlVAlignTop = -4160
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
