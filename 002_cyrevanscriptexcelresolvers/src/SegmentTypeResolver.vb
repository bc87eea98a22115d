' Gives scripts read access to the SegmentType of an Excel shape node and returns it as an Office
' segment-type value. The office import provides OfficeMsoSegmentTypeType, which serves as both
' the declared result type and the wrapper for the value read. The exported resolver registers one
' action. CanHandle accepts a step that follows a shape node. Execute then reads the member and
' stores the wrapped value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class SegmentTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' shapenode.SegmentType
        _actions.Add(New action_shapenode_segmenttype(ResolverActionAttributes.none))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SegmentType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapeNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSegmentTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.segmenttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "segmenttype"
        End Get
    End Property

    Public Class action_shapenode_segmenttype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id comes from the office namespace rather than the common one, and
            ' it must match ResultTypeIds above.
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, OfficeMsoSegmentTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked, so this applies solely after an
            ' expression that yielded a shape node.
            If (accessor.prev.result.TypeId = ExcelShapeNodeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Execute never consults isSettingValue or the argument count. Every call reads the
            ' member, wraps it and marks the accessor resolved, so even an assignment form is
            ' handled as a read.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.SegmentType
            accessor.result = OfficeMsoSegmentTypeType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
