' Adds an XlSizeRepresents member to Excel-typed subjects. The member resolves to a Result that
' carries only the ExcelXlSizeRepresentsType id and no value. MEF can discover the class through
' its IElementResolver export, and InitializeMetadata registers one action. The host asks that
' action's CanHandle whether it accepts an access, then runs Execute, which stores the result on
' the accessor and marks the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlSizeRepresentsResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' Registers exactly one action with ResolverActionAttributes.None, the same flag
    ''' XlSmartTagControlTypeResolver uses; the constant resolvers use Top instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSizeRepresents"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlSizeRepresentsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string, which
    ''' keeps the two in step.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsizerepresents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsizerepresents"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .XlSizeRepresents
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSizeRepresentsType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the access only when Has0Params is true, so any form that passes arguments is
        ''' declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' Only TypeId is set on the new Result, which makes the result a typed marker rather than
        ''' data; what is returned is the value just stored on the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = New Result
            result.TypeId = ExcelXlSizeRepresentsType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
