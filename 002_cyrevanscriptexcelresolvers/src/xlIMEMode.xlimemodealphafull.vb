' Resolves the xlIMEModeAlphaFull constant to the integer 7 when applied to the XlIMEMode type.
' MEF exports the class as an IElementResolver, and InitializeMetadata registers its single action
' with the Constant attribute. The action matches only when no parameters are given. It then
' stores an integer Result on the accessor and marks the accessor resolved. The subject id equals
' the result type of XlIMEModeResolver, linking this constant to that element.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeAlphaFullResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant like the other xlIMEMode values; the element resolver above them uses
        ' None.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeAlphaFull"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id extends excel.xlimemode with the constant's lowercase name.
            Return "excel.xlimemode.xlimemodealphafull"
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
            ' The subject and result ids repeat the resolver's own properties; keep them matching
            ' when either changes.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Uses with one or more parameters fail here, and this action then does not apply.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The returned value is 7. The Result goes onto the accessor with resolved set, and
            ' that stored object is what Execute returns.
            Dim result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
