' Calls PickSolution on an Office SmartDocument from the previous script element, with or without
' a ConsiderAllSchemas flag. InitializeMetadata registers one action and declares that Boolean
' parameter. Execute chooses the call form from the script's argument count, zero or one. When
' either form runs, the SmartDocument result is passed on unchanged so more members can follow on
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PickSolutionResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_smartdocument_picksolution As New action_smartdocument_picksolution( _
             attributes:=ResolverActionAttributes.Default _
        )
        ' Declares the ConsiderAllSchemas argument that the one-argument branch of Execute reads
        ' from param1.
        action_smartdocument_picksolution.Add( _
            New ElementResolverParameter("ConsiderAllSchemas", cyrevan.script.common.BooleanType.Id, False) _
        )
        _actions.Add(action_smartdocument_picksolution)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PickSolution"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSmartDocumentType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.picksolution"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "picksolution"
        End Get
    End Property

    Public Class action_smartdocument_picksolution
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a result carrying the SmartDocument type id is accepted.
            If accessor.prev.result.TypeId = OfficeSmartDocumentType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With no arguments PickSolution is called bare, late-bound on the Object.
            If accessor.Has0Params Then
                Dim sm As Object = accessor.prev.result.Obj
                sm.PickSolution()

                ' The previous result, the SmartDocument, is reused as this element's result
                ' instead of a new value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim sm As Object = accessor.prev.result.Obj

                Dim p_ConsiderAllSchemas As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                sm.PickSolution(p_ConsiderAllSchemas)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' For any other argument count, such as two, neither branch runs, resolved is not set
            ' here, and accessor.result is returned as it stood on entry.
            Return accessor.result
        End Function
    End Class
End Class
