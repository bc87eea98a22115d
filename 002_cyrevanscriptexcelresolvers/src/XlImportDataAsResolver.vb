' Exposes the XlImportDataAs element to scripts whose subject is the Excel type, and returns a
' Result tagged with the XlImportDataAs type id. MEF discovers the class through its
' IElementResolver export. The single action registered in InitializeMetadata does the work once
' the host has matched Name, TypeId and the type ids. The constant resolvers xlPivotTableReport,
' xlQueryTable and xlTable use this result type as their subject, so scripts reach those integers
' through this element.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlImportDataAsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action uses None, unlike the Constant flag on the three integer constants beneath
        ' this type.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlImportDataAs"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlImportDataAsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Used as the dotted prefix for the xlimportdataas constants' ids; TypeId returns it
            ' unchanged.
            Return "excel.xlimportdataas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlimportdataas"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is Excel and the result is XlImportDataAs, matching the resolver's
            ' SubjectTypeIds and ResultTypeIds, which must stay in step.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlImportDataAsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless use is accepted; with arguments CanHandle yields False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = New Result()
            ' Only the type id is set on the new Result, marking the XlImportDataAs type for the
            ' next lookup.
            result.TypeId = ExcelXlImportDataAsType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
