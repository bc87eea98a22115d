' Registers the script name XlAutoFillType as an element resolved on an Excel subject, producing a
' result typed with ExcelXlAutoFillType2Type.Id. Its one nested action accepts only parameterless
' access and returns an empty Result carrying just that type id. The action exists only after
' InitializeMetadata adds it to the inherited _actions collection. Unlike the sibling resolvers
' here, its base class is ConstantResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under the IElementResolver contract, letting a container that imports that contract
''' discover this class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlAutoFillTypeResolver
    Inherits ConstantResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlAutoFillType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlAutoFillType2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlautofilltype2"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlAutoFillTypeResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlautofilltype"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlAutoFillType2Type.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access with arguments makes CanHandle return False, so the action declines calls
            ' that pass parameters.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is set here; the Result carries only the type id, so it works as a typed
            ' marker rather than data.
            Dim r As New Result()
            r.TypeId = ExcelXlAutoFillType2Type.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub
End Class
