' Exposes xlFillValues as a member of the XlAutoFillType group. Applied without arguments to an
' ExcelXlAutoFillTypeType subject, it resolves to the integer 4. MEF exports the class as an
' IElementResolver, and InitializeMetadata adds its one action. That action's Execute places an
' IntegerType result in the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlFillValuesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with Hide, in contrast to the group resolver's None.
        Dim def As New action_noparam(ResolverActionAttributes.Hide)
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelXlAutoFillTypeType.Id and the result is IntegerType.Id; the Meta
            ' properties report the same ids.
            MyBase.New("noparam", attributes, ExcelXlAutoFillTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' The action handles only the bare name; any argument gives False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The value 4 is constant; the method reads neither scope nor context.
            Dim r As Result = IntegerType.Result(4)
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFillValues"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This id extends the group id "excel.xlautofilltype" with ".xlfillvalues".
            Return "excel.xlautofilltype.xlfillvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#End Region 'Meta

    Public Sub New()
        MyBase.New()
    End Sub

End Class
