' Resolves the parameterless name XlFormatConditionType on the Excel subject to a typed result
' carrying ExcelXlFormatConditionTypeType.Id. The constant resolvers in this set, such as
' xlBlanksCondition, declare that id as their subject. InitializeMetadata registers one action
' whose attribute is NoInitialDot rather than OrderAsGiven. Execute yields a Result whose TypeId
' is set but which holds no value.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.core
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class XlFormatConditionTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' NoInitialDot is the one attribute that differs from the constant resolvers, which all use
    ''' OrderAsGiven.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '' Actions
        Dim noparam As New action_noparam(ResolverActionAttributes.NoInitialDot)
        Me._actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlFormatConditionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFormatConditionTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is ExcelType, so this name hangs off the Excel root instead of off another
    ''' constant.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatconditiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlFormatConditionTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own image key instead of "constant", which the member resolvers share.
            Return "xlformatconditiontype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject ExcelType and the result ExcelXlFormatConditionTypeType.Id must match
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFormatConditionTypeType.Id)
        End Sub

        ''' <summary>
        ''' Only the bare XlFormatConditionType reference is accepted; arguments make it fail.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' No value is set on this Result, only its type. The result serves as a typed marker
            ' rather than data.
            Dim result As New Result
            ' This TypeId is the subject id every format-condition-type constant declares, so
            ' changing it here cuts them off.
            result.TypeId = ExcelXlFormatConditionTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
