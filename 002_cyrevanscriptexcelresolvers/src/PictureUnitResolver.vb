' Lets scripts read or set the PictureUnit value of Excel chart walls. The resolver registers one
' action, which accepts only a previous result typed as walls. Execute either writes a string
' taken from the script value or reads the property and returns it as a generic script object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PictureUnitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_walls_pictureunit(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PictureUnit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWallsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result type is the generic object type, not a double, so a read returns the property
    ''' value without a numeric wrapper.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pictureunit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pictureunit"
        End Get
    End Property

    Public Class action_walls_pictureunit
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            MyBase.New("walls", attributes, ExcelWallsType.Id, cyrevan.script.common.ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWallsType.Id Then
                Return True
            Else
                Return False
            End If

        End Function


        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A write keeps accessor.result on the walls result so the chain stays on the walls
            ' object, while a read replaces it with the property value.
            If accessor.isSettingValue Then

                ' The incoming value comes from AnyVal rather than a typed accessor and goes
                ' through ScriptUtils.UndoubleQuotes, then is assigned as a String. Writes and
                ' reads therefore use different script types: String in, ObjectType out.
                Dim val As String = ScriptUtils.UndoubleQuotes( accessor.value.AnyVal )
                Dim obj As Object = accessor.prev.result.Obj
                obj.PictureUnit = val
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.PictureUnit
                ' The read value is handed to ObjectType.Result as read, with no conversion in
                ' this method.
                accessor.result = cyrevan.script.common.ObjectType.Result( val )
                accessor.resolved = True

            End If

            Return accessor.result

        End Function


    End Class


End Class
