' Resolves the xlTable constant to the integer 2 when the subject is the XlImportDataAs type. The
' class is exported through MEF as an IElementResolver. InitializeMetadata registers one
' Constant-flagged action, which accepts only uses without parameters. That action stores an
' integer Result on the accessor and sets resolved. Because SubjectTypeIds is the XlImportDataAs
' type id, scripts reach this value through the element that XlImportDataAsResolver returns.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute is shared with the other two XlImportDataAs constants.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlImportDataAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id sits under excel.xlimportdataas, and TypeId hands it back as is.
            Return "excel.xlimportdataas.xltable"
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
            ' These ids duplicate the resolver's subject and result properties, so keep them
            ' matching.
            MyBase.New("noparam", attributes, ExcelXlImportDataAsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A use with any parameter returns False and is left to other actions.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer is 2. It goes onto the accessor with resolved True, and the stored
            ' Result is what Execute returns.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
