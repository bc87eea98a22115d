' Reads ParentShowDetail from a pivot item and returns it as a boolean result. InitializeMetadata
' registers the single action. The properties give the name, accepted subject type, type id,
' result type and image key, and the action performs the read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract can find it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ParentShowDetailResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivotitem_parentshowdetail(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentShowDetail"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotItemType.Id
        End Get
    End Property

#Region "Dataitem"
    ''' <summary>
    ''' Shadows hides the base Id; TypeId returns this shared value, so instance and shared access
    ''' agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.parentshowdetail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parentshowdetail"
        End Get
    End Property
#End Region

    Public Class action_pivotitem_parentshowdetail
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.new("pivotitem", attributes, ExcelPivotItemType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' Runs only after CanHandle has matched ExcelPivotItemType.Id; the value is wrapped
            ' with BooleanType.Result, matching ResultTypeIds.
            Dim obj = prev.ParentShowDetail
            accessor.result = BooleanType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
