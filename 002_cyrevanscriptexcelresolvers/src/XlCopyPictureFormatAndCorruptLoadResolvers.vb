' Four script constants resolve to fixed integers: xlBitmap and xlPicture hang from the
' copy-picture-format subject type, and xlExtractData and xlRepairFile hang from the corrupt-load
' subject type. Each resolver is exported through MEF as an IElementResolver and adds exactly one
' nested action in InitializeMetadata. Its properties declare the subject type it attaches to and
' that it yields an integer. When a use of the name carries no arguments, the action's CanHandle
' accepts it. Execute then wraps the class's literal in an IntegerType result, stores it on the
' accessor and marks the accessor resolved. Nothing is kept on the action between calls.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets MEF composition find this class as an IElementResolver with no
''' explicit registration; without it, xlBitmap is absent from any composed set of resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBitmapResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single argument-free action, flagged Constant because Execute never reads scope,
    ''' context or arguments, so its output is the same on every call.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBitmap"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds must stay equal to the subject and result ids that the
    ''' nested action passes to its base constructor; editing one side alone leaves the resolver and
    ''' its action describing different types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCopyPictureFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id extends the group resolver's id excel.xlcopypictureformat with the lowercased
    ''' constant name, and TypeId returns this same property, so the instance and shared ids cannot
    ''' drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcopypictureformat.xlbitmap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant resolver uses the image key constant, while the group resolvers use their own
    ''' lowercased names.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver in these files nests a class named action_noparam; each is reached through its
    ''' outer class, so the repeated name does not clash.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCopyPictureFormatType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when accessor.Has0Params is true, so xlBitmap written with arguments is
        ''' left unhandled by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' Ignores resolver, scope and context: an argument-free use of xlBitmap yields an
        ''' IntegerType result holding 2, placed in accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            Dim Value As Integer = 2

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' The result is assigned before resolved is set, so the accessor is never flagged
            ' resolved while result is unset; the value returned is the same object stored on the
            ' accessor.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Same shape as xlBitmapResolver under the copy-picture-format subject; only Name, Id and the
''' literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCopyPictureFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcopypictureformat.xlpicture"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCopyPictureFormatType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' The literal is negative, -4147, and Integer holds it unchanged, so code reading
            ' these constants must not assume they are non-negative.
            Dim Value As Integer = -4147

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

#Region "xlExtractData"
''' <summary>
''' Its subject is ExcelXlCorruptLoadType.Id, which is the result type of XlCorruptLoadResolver, so
''' this constant belongs to that group rather than the copy-picture-format one.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlExtractDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlExtractData"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCorruptLoadType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the same id rule under the corrupt-load group: excel.xlcorruptload plus the
            ' lowercased name.
            Return "excel.xlcorruptload.xlextractdata"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCorruptLoadType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Returns 2, the same number as xlBitmap; the two are told apart only by Id and
            ' subject type, not by value.
            Dim Value As Integer = 2

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

#End Region

#Region "xlRepairFile"
''' <summary>
''' Second corrupt-load constant, with the same structure as xlExtractDataResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRepairFileResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRepairFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCorruptLoadType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcorruptload.xlrepairfile"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCorruptLoadType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Returns 1. Within the corrupt-load group the literals are 0 for xlNormalLoad, 1 here
            ' and 2 for xlExtractData, so each name in the group maps to a distinct number.
            Dim Value As Integer = 1

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
#End Region
