' Provides the XlPlatform script element, which turns an Excel subject into a value typed as
' ExcelXlPlatformType when accessed without arguments. That type id is the subject type declared
' by the xlMSDOS, xlMacintosh and xlWindows resolvers. This class is therefore the middle link
' between Excel and those integer constants.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export places this class under the IElementResolver contract for container discovery.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPlatformResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses no attributes, unlike its constants, which register their action as Queriable.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPlatform"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPlatformType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    ''' <summary>
    ''' Prefix of its constants' dotted ids, for example "excel.xlplatform.xlwindows"; TypeId
    ''' returns this value unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlplatform"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlplatform"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPlatformType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts parameterless access only; a call with arguments gets False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Builds a value-less Result stamped with ExcelXlPlatformType.Id, the same id the
            ' platform constants name as their subject. The accessor then holds it as resolved.
            Dim actionResult As New Result
            actionResult.TypeId = ExcelXlPlatformType.Id
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
