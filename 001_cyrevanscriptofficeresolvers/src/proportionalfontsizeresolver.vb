' Exposes ProportionalFontSize as a script element on web-page-font subjects that can be read and
' written as a double. The resolver's one nested action first checks that the previous link in the
' chain produced a web-page-font result. On a set it writes the accessor's value onto the
' underlying native object; on a get it reads the property back and wraps it as a double result.
' The metadata properties report the same subject and result type ids that the action's
' constructor receives.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class ProportionalFontSizeResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_webpagefont_proportionalfontsize
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject type id that CanHandle tests and the result type id that
            ' ResultTypeIds also reports, so the two stay aligned.
            MyBase.New("webpagefont", attributes, OfficeWebPageFontType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous link's result decides here; the accessor's value
            ' and parameters are not inspected.
            If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal

                Dim nativeSubject = accessor.prev.result.Obj
                nativeSubject.ProportionalFontSize = value

                ' A set returns the subject unchanged rather than the assigned number, so a
                ' chained expression continues on the same font object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.ProportionalFontSize

                ' A get wraps the raw native value in a double result so the next link can
                ' dispatch on DoubleType.Id.
                accessor.result = DoubleType.Result(nativeResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_webpagefont_proportionalfontsize(0)
        ' The action takes part in resolution only once it is in _actions.
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProportionalFontSize"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeWebPageFontType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.proportionalfontsize"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "proportionalfontsize"
        End Get
    End Property
End Class
