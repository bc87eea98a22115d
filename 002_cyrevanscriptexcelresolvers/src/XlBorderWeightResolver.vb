' Lets a script read XlBorderWeight from an Excel subject. The class is exported to MEF as an
' IElementResolver and registers one zero-argument action. That action returns a Result tagged
' only with ExcelXlBorderWeightType.Id. The same id is the subject type of the xlHairline,
' xlMedium, xlThick and xlThin resolvers, so this result is what those weight constants resolve
' against.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class XlBorderWeightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None, whereas every constant resolver keyed on this type
        ' passes NeedExpand.
        Dim XlBorderWeightAction = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(XlBorderWeightAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlBorderWeight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlBorderWeightType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlborderweight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlborderweight"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments run action name, attributes, subject type, result type, and they agree
            ' with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlBorderWeightType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument count other than zero falls through to False, and this is the only
            ' action the class adds.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set, so the result carries a type and no number.
            Dim r = New Result()
            r.TypeId = ExcelXlBorderWeightType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
