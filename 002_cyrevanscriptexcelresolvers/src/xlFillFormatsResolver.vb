' Exposes xlFillFormats as a member of the XlAutoFillType group. Applied with no arguments to an
' ExcelXlAutoFillTypeType subject, it resolves to the integer 3. The class is exported by MEF as
' an IElementResolver, and InitializeMetadata adds its one action. That action's Execute puts an
' IntegerType result into the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlFillFormatsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Hide flag is passed, whereas the group resolver registers with None.
        Dim def As New action_noparam(ResolverActionAttributes.Hide)
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the auto-fill group id and the result is IntegerType.Id, mirroring
            ' the Meta properties.
            MyBase.New("noparam", attributes, ExcelXlAutoFillTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' The action declines any call that carries arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The value 3 is fixed; resolver, scope and context are never read here.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFillFormats"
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
            ' This id takes the group id "excel.xlautofilltype" as its dotted prefix.
            Return "excel.xlautofilltype.xlfillformats"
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
