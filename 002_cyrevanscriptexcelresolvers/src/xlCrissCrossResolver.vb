' Resolves the Excel constants member xlCrissCross to the fixed integer 16. MEF exports the class
' as an IElementResolver. InitializeMetadata adds a single get action, which handles an access
' only when it has no parameters. That action's Execute stores 16 on the accessor, sets Resolved
' and hands back the same result object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlCrissCrossResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only this one action is registered, so an access it declines goes unresolved by this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.Get)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the same subject and result ids that SubjectTypeIds and ResultTypeIds
            ' report below.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            accessor.Result = IntegerType.Result(16)
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCrissCross"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcrisscross"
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
End Class
