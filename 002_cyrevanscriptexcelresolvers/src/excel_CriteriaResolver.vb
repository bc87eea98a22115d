' Defines two resolvers that read the first and second criteria of a filter object. Each registers
' a single parameterless action in InitializeMetadata. That action accepts only a previous result
' typed ExcelFilterType, reads Criteria1 or Criteria2 by late binding, and wraps the value as a
' generic ObjectType result. The two classes differ only in their names, ids, image keys and the
' property they read.
Option Explicit On
Option Strict Off


Imports System.ComponentModel.Composition
Imports System.Runtime.InteropServices

Imports UIAOffice.com.ms.win32
Imports UIAOffice.com.ms.vsto.runtime

Imports cyrevan.script.common


''' <summary>
''' Criteria1 Resolver
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class Criteria1Resolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' The action is given no ElementResolverParameter, so Execute reads nothing beyond the
    ''' previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Criteria1
        Dim _action_filter_criteria1 As New action_filter_criteria1(0)
        _actions.Add(_action_filter_criteria1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Criteria1"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared under the generic object type, and the action's constructor
            ' uses the same id as its output type.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.criteria1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Criteria1Resolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "criteria1"
        End Get
    End Property

#Region " action_filter_criteria1 "

    Public Class action_filter_criteria1
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("filter", attributes, ExcelFilterType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action in Criteria2Resolver uses the same test, so both actions accept exactly
            ' the same inputs and differ only in the property they read.
            If (Not accessor.prev.result.TypeId = ExcelFilterType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            ' This is a late-bound read. A filter object without this member throws here and
            ' leaves the accessor unchanged.
            Dim obj As Object = obj_1.Criteria1

            ' The value is wrapped without any check, so whatever the filter holds is passed on
            ' under ObjectType.Id.
            accessor.result = cyrevan.script.common.ObjectType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_filter_criteria1

#End Region


End Class

''' <summary>
''' Criteria2 Resolver
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class Criteria2Resolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Mirrors Criteria1Resolver.InitializeMetadata. Each resolver needs its own action class
    ''' because Execute hard-codes which property it reads.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Criteria2
        Dim _action_filter_criteria2 As New action_filter_criteria2(0)
        _actions.Add(_action_filter_criteria2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Criteria2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This differs from excel.criteria1, and that difference is what tells the two exported
    ''' resolvers apart by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.criteria2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Criteria2Resolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "criteria2"
        End Get
    End Property


#Region " action_filter_criteria2 "

    Public Class action_filter_criteria2
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("filter", attributes, ExcelFilterType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns False unless the previous result is typed ExcelFilterType.Id, which is the
            ' same id passed as the subject to MyBase.New.
            If (Not accessor.prev.result.TypeId = ExcelFilterType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object


            Dim obj_1 As Object = accessor.prev.result.Obj
            ' Criteria2 is read the same way as Criteria1. If the member is absent, the runtime
            ' throws before result or resolved change.
            Dim obj As Object = obj_1.Criteria2

            accessor.result = cyrevan.script.common.ObjectType.Result(obj)
            ' The resolved flag is set only after the new result is stored, matching the order
            ' used by every other action here.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_filter_criteria2

#End Region

End Class
