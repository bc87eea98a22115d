' Publishes the picture appearance enumeration to the script engine as three MEF-exported
' resolvers. xlScreen and xlPrinter each take the ExcelXlPictureAppearanceType id as subject and
' return a fixed integer through IntegerType.Result: 1 and 2 respectively.
' XlPictureAppearanceResolver takes an ExcelType subject and returns a Result carrying only that
' enumeration id, which is the same id the two member resolvers name as their subject. In every
' class, InitializeMetadata registers one parameterless action whose Execute writes the Result to
' the accessor and sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under the IElementResolver contract so that MEF composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlScreenResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' IsConstantMember distinguishes this enumeration value from the type resolver, which uses
        ' None.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlScreen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPictureAppearanceType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The member id is the enumeration id "excel.xlpictureappearance" followed by
            ' ".xlscreen".
            Return "excel.xlpictureappearance.xlscreen"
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
            ' The subject type id comes first and the result type id second, matching
            ' xlScreenResolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPictureAppearanceType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter on the accessor makes this action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute skips any parameter check and always yields 1. The accessor receives the
            ' Result and is flagged resolved before the same object is returned.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class xlPrinterResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrinter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPictureAppearanceType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is ".xlprinter" appended to the enumeration id, the same pattern xlScreen
            ' uses.
            Return "excel.xlpictureappearance.xlprinter"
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
            MyBase.New("noparam", attributes, ExcelXlPictureAppearanceType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' xlPrinter differs from xlScreen only in its name, its id and this value 2.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))> _
Public Class XlPictureAppearanceResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None marks the type-level action, as opposed to IsConstantMember on the two members.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPictureAppearance"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPictureAppearanceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Takes the general ExcelType as subject and yields the picture appearance type id,
            ' the reverse of the member resolvers.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpictureappearance"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the lowercase type name instead of "constant".
            Return "xlpictureappearance"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPictureAppearanceType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result has only a TypeId and no value; that type id equals the SubjectTypeIds of
            ' xlScreenResolver and xlPrinterResolver.
            Dim res As New Result
            res.TypeId = ExcelXlPictureAppearanceType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
