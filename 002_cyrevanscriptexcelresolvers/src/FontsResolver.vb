' Resolves the Fonts member of an Excel default-web-options object into an office web-page fonts
' result. Exported under IElementResolver, the resolver registers a single action in
' InitializeMetadata. That action accepts a previous result carrying ExcelDefaultWebOptionsType's
' id, reads Fonts from its object and wraps the value with OfficeWebPageFontsType.Result. It has
' no setter branch, so it always reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class FontsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_defaultweboptions_fonts = New action_defaultweboptions_fonts(Nothing)
        _actions.Add(action_defaultweboptions_fonts)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Fonts"
        End Get
    End Property

    ''' <summary>
    ''' One subject id and, below, one result id, so neither string contains a comma.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeWebPageFontsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.fonts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "fonts"
        End Get
    End Property

    ''' <summary>
    ''' Keyed "defaultweboptions". Its subject id and result id match SubjectTypeIds and
    ''' ResultTypeIds above.
    ''' </summary>
    Public Class action_defaultweboptions_fonts
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, OfficeWebPageFontsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            'obj.Fonts
            Dim result As Boolean = False
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                result = True
            End If
            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'obj.Fonts
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Fonts
            ' The wrapper comes from the office web-page fonts type rather than an Excel type, in
            ' line with ResultTypeIds.
            accessor.result = OfficeWebPageFontsType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
