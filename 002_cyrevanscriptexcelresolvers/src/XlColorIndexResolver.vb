' Resolves the parameterless element XlColorIndex on an Excel subject to a value-less result typed
' ExcelXlColorIndexType.Id. xlColorIndexAutomaticResolver and xlColorIndexNoneResolver take that
' type id as their subject, so this element is the step between the Excel object and those integer
' constants.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlColorIndexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the only action, with attribute value 0.
        Dim noparam As New action_noparam(0)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlColorIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcolorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcolorindex"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject id ExcelType.Id and result id ExcelXlColorIndexType.Id, the same
            ' pair the resolver reports through SubjectTypeIds and ResultTypeIds; changing one
            ' side alone would make them disagree.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlColorIndexType.Id)
        End Sub

        ''' <summary>
        ''' Returns False whenever any argument is supplied, and no other action is registered.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result gets a TypeId but no value, because it stands for the enumeration type
            ' rather than a member.
            Dim result As New Result()
            result.TypeId = ExcelXlColorIndexType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
