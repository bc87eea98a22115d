' Exposes the VerticalFlip state of Excel shapes and shape ranges to scripts through one exported
' resolver holding two actions. Each action accepts a step only when the previous result's type id
' matches its own subject type. It then reads VerticalFlip from that object and wraps it as an
' office MsoTriState result. Execute has a single read path with no branch on
' accessor.isSettingValue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports office = cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class VerticalFlipResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VerticalFlip"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the shape id and the shape range id with the comma held in argument {0}.
            Return _
                String.Format("{1}{0}{2}", _
                    ",", _
                    ExcelShapeType.Id, _
                    ExcelShapeRangeType.Id)
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only {1} is referenced, so the string is just the tri-state type id.
            Return String.Format("{1}", ",", office.OfficeMsoTriStateType.Id)
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.verticalflip"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "verticalflip"
        End Get
    End Property

    ''' <summary>
    ''' Registers one action for each of the two subject types, both built with attribute value 0.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_shape_verticalflip = New action_shape_verticalflip(0)
        _actions.Add(action_shape_verticalflip)
        Dim action_shaperange_verticalflip = New action_shaperange_verticalflip(0)
        _actions.Add(action_shaperange_verticalflip)
    End Sub

    Public Class action_shape_verticalflip
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares the shape type as the accepted subject and the office tri-state type as the
            ' result.
            MyBase.New("shape", attributes, ExcelShapeType.Id, office.OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Reads straight from the previous step's object. The new result replaces the shape,
            ' so a following step works on the tri-state value rather than on the shape.
            Dim obj = accessor.prev.result.Obj
            Dim verticalflip = obj.VerticalFlip

            accessor.result = office.OfficeMsoTriStateType.Result(verticalflip)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape range action, identical to the shape action apart from the subject type id it accepts.
    ''' </summary>
    Public Class action_shaperange_verticalflip
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, office.OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A single-shape result fails this check, so it is handled only by the shape action
            ' above.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim verticalflip = obj.VerticalFlip

            ' The value is wrapped as a tri-state result and the accessor is marked resolved on
            ' every call.
            accessor.result = office.OfficeMsoTriStateType.Result(verticalflip)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
