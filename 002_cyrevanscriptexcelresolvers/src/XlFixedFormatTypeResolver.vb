' Resolves the XlFixedFormatType element on an Excel subject to a value typed as the
' fixed-format-type type, with no data of its own. InitializeMetadata registers one parameterless
' action. When an access matches, Execute writes a typed Result onto the accessor and marks it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The MEF Export attribute makes this class discoverable as an IElementResolver without explicit
''' registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlFixedFormatTypeResolver

    Inherits AbstractExcelResolver


    ''' <summary>
    ''' A single action flagged None is added, unlike the constant resolvers, which pass Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlFixedFormatType"
        End Get
    End Property

    ''' <summary>
    ''' xlTypePDFResolver (integer 0) and xlTypeXPSResolver (integer 1) take this id as their
    ''' subject, so they resolve against this result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFixedFormatTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfixedformattype"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so the static and instance identifiers stay equal.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlFixedFormatTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlfixedformattype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFixedFormatTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only an access with zero parameters is accepted.
            If accessor.Has0Params Then
                Return True

            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result holds a type id but no value, so later members resolve by type alone.
            Dim result = New Result()
            result.TypeId = ExcelXlFixedFormatTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class ' action_noparam


End Class ' XlFixedFormatTypeResolver
