Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Namespace Global.cyrevan.script.office

    ''' <summary>
    ''' Exported under the IResultType contract, so MEF composition discovers this type without
    ''' explicit registration. Removing the attribute drops it from every IResultType import. The
    ''' other classes in this file follow the same pattern member for member.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBackgroundStyleIndexType
        Inherits AbstractOfficeResultType

        ''' <summary>
        ''' Overrides a base member, so code holding this object only as an AbstractOfficeResultType
        ''' or IResultType still reaches the identifier; the shared Id below serves callers that
        ''' have no instance.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Returns the shared Id rather than a second literal, so the instance identifier
                ' and the one stamped by Result cannot drift apart.
                Return OfficeMsoBackgroundStyleIndexType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                ' Marks values of this type as enumeration values; every class in this file
                ' returns True here.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Fixed identifier: "office." followed by the enumeration name in lower case, here
        ''' "office.msobackgroundstyleindex". Both TypeId and Result read it, so editing it changes
        ''' which identifier results from this type carry.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                ' Worked example: "MsoBackgroundStyleIndex" lowered is "msobackgroundstyleindex",
                ' and with the "office." prefix this gives the 30-character string here. The
                ' getter holds no state and returns the same literal on each read.
                Return "office.msobackgroundstyleindex"
            End Get
        End Property

        ''' <summary>
        ''' Overrides a base property, so a caller holding only an IResultType reference gets this
        ''' text.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                ' Display name: "Office " followed by the enumeration name in its original casing.
                ' Unlike Id, it is never written into a result in this file.
                Return "Office MsoBackgroundStyleIndex"
            End Get
        End Property

        ''' <summary>
        ''' Because o has no declared type it is Object, so any value, Nothing included, is accepted
        ''' without conversion.
        ''' </summary>
        Public Shared Function Result(ByVal o) As Result
            ' Nothing goes in as the first constructor argument and the caller's value as the
            ' second; this method itself performs no check on o.
            Dim res As New Result(Nothing, o)
            ' Set after construction, so the result carries this type's Id whatever the
            ' constructor assigned.
            res.TypeId = Id
            ' The result is handed straight back and not kept anywhere, so each call builds a new,
            ' independent Result object.
            Return res
        End Function

        ''' <summary>
        ''' obj has no declared type and so is Object. The MyBase call compiles only because the
        ''' base class supplies a body, so this override adds no test of its own.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Delegates unchanged to the base check, so recognition here is the same as in
            ' AbstractOfficeResultType.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Class names are "Office" plus the enumeration name plus "Type", so names already ending in
    ''' Type gain a second one. This one has Id "office.msoballoonbuttontype".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBalloonButtonTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads the shared Id through the class name; Id needs no instance, so this getter
                ' and OfficeMsoBalloonButtonTypeType.Id give the same string.
                Return OfficeMsoBalloonButtonTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowering "MsoBalloonButtonType" gives "msoballoonbuttontype". Only one "type"
                ' appears, because the extra "Type" on the class name is not part of the
                ' identifier.
                Return "office.msoballoonbuttontype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBalloonButtonType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Passes obj on untouched, so whatever the base class accepts is accepted for this
            ' type as well.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoballoonerrortype" and display name "Office
    ''' MsoBalloonErrorType"; members behave as in the first class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBalloonErrorTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return OfficeMsoBalloonErrorTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                ' A constant: the flag depends on no value or call order, so it reads the same
                ' before and after any Result call.
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msoballoonerrortype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Keeps the mixed case that Id lowers. Each is its own literal, so editing one
                ' leaves the other unchanged.
                Return "Office MsoBalloonErrorType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            ' A new Result per call, so two calls with the same o give two separate objects, each
            ' tagged "office.msoballoonerrortype".
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoballoontype". Its Result stamps that Id onto the
    ''' value it wraps.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBalloonTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance view of the identifier, for code that reaches this object through the
                ' IResultType export rather than by class name.
                Return OfficeMsoBalloonTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The display name "Office MsoBalloonType" has a space where this has a dot, and
                ' it keeps the casing. Both are plain literals, so keeping them aligned is done by
                ' hand.
                Return "office.msoballoontype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBalloonType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' After this assignment the returned result reports "office.msoballoontype" whatever
            ' value o holds, Nothing included.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobarposition" and display name "Office
    ''' MsoBarPosition"; IsTypeFor defers entirely to the base class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBarPositionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' TypeId takes its value from the shared property, not from any field, so there is
                ' nothing per instance to initialise first.
                Return OfficeMsoBarPositionType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Starts with "office.msobar", as do the Ids of the next three classes, yet it
                ' differs from each of them and from every other Id in this file. Only a
                ' comparison of the whole string tells them apart.
                Return "office.msobarposition"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBarPosition"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Result is Shared, so callers can build a tagged value without a composed instance of
            ' this class; the Export attribute concerns instances only.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobarprotection". TypeId and Result both read the
    ''' shared Id, so they always agree.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBarProtectionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same string as the shared Id; a caller can use either without the two
                ' disagreeing.
                Return OfficeMsoBarProtectionType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Worked example: "MsoBarProtection" lowered is "msobarprotection", 16 characters,
                ' and the prefix makes 23.
                Return "office.msobarprotection"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBarProtection"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            ' res is the only reference to the new object until this Return, so no other code sees
            ' it before its TypeId is set.
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' With no logic of its own here, changing how values are recognised means changing the
            ' base class. Every class in this file delegates the same way, so all of them change
            ' together.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobarrow" and display name "Office MsoBarRow", for
    ''' example. The Id is the lower-cased enumeration name behind "office.".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBarRowType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Overrides the base property; reading TypeId on an instance and Id on the class
                ' give "office.msobarrow".
                Return OfficeMsoBarRowType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msobarrow"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Holds the space after "Office" and the original casing. It is not worked out
                ' from Id at run time; it is simply written to match it.
                Return "Office MsoBarRow"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Set after New, so the constructor's own choice of type identifier, if it makes one,
            ' does not reach the caller.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobartype" and display name "Office MsoBarType"; the
    ''' class name doubles "Type" as described above.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBarTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' The class name carries a doubled "Type", but the string this returns,
                ' "office.msobartype", has just one.
                Return OfficeMsoBarTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msobartype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' The display name drops the class-name suffix in the same way Id does, giving
                ' "Office MsoBarType".
                Return "Office MsoBarType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Any argument, Nothing included, goes to the base check unchanged; this class adds no
            ' filter, conversion or guard of its own.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobaselinealignment"; members behave as in the first
    ''' class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBaselineAlignmentType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance getter over the shared value, with no caching and no backing field.
                Return OfficeMsoBaselineAlignmentType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowering "MsoBaselineAlignment" gives "msobaselinealignment". The capital A
                ' inside the name leaves no trace in the Id, but it stays in Name.
                Return "office.msobaselinealignment"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBaselineAlignment"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' TypeId is the only change this method makes to res after construction.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobeveltype" and display name "Office MsoBevelType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBevelTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Returns OfficeMsoBevelTypeType.Id, so renaming the class means changing this
                ' qualifier as well.
                Return OfficeMsoBevelTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowered "MsoBevelType" behind the "office." prefix: 7 plus 12 gives 19
                ' characters.
                Return "office.msobeveltype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBevelType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            ' o goes in untyped, so an enumeration value, a number or any other object all reach
            ' the constructor unchanged.
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoblackwhitemode"; Result accepts an untyped value and
    ''' tags it with this Id.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBlackWhiteModeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Gives the same value as the shared Id, "office.msoblackwhitemode".
                Return OfficeMsoBlackWhiteModeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoBlackWhiteMode" has three inner capitals; lowering all of them gives
                ' "msoblackwhitemode" with no separators added.
                Return "office.msoblackwhitemode"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBlackWhiteMode"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' A true or false answer comes entirely from the base class, with no extra condition
            ' for this type.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoblogcategorysupport" and display name "Office
    ''' MsoBlogCategorySupport".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBlogCategorySupportType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads the shared Id of this class rather than a copied literal.
                Return OfficeMsoBlogCategorySupportType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The Id lowers "MsoBlogCategorySupport" to "msoblogcategorysupport"; the word
                ' boundaries survive only in Name.
                Return "office.msoblogcategorysupport"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBlogCategorySupport"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            ' Builds the wrapper with Nothing as its first argument, exactly as in every other
            ' Result method in this file.
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoblogimagetype"; members behave as in the first
    ''' class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBlogImageTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance counterpart of the shared Id, for code that holds only the exported
                ' IResultType.
                Return OfficeMsoBlogImageTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Keeps the enumeration's own "Type" ending once, "office.msoblogimagetype", while
                ' the class name has it twice.
                Return "office.msoblogimagetype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBlogImageType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Runs after the constructor, so "office.msoblogimagetype" is what the caller sees in
            ' TypeId.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobullettype" and display name "Office MsoBulletType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoBulletTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Identical to OfficeMsoBulletTypeType.Id; the getter does no work beyond reading
                ' that property.
                Return OfficeMsoBulletTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowered "MsoBulletType" behind the "office." prefix, 20 characters in all.
                Return "office.msobullettype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoBulletType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Overrides only to forward the call, so the base behaviour for this type is
            ' unchanged.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobuttonsettype". Editing the Id changes the
    ''' identifier on every result its Result builds.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoButtonSetTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same string as the shared Id, so the instance and the results it stamps agree.
                Return OfficeMsoButtonSetTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoButtonSetType" gives "msobuttonsettype", so the Id is
                ' "office.msobuttonsettype".
                Return "office.msobuttonsettype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoButtonSetType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Assigning after New is what ties results built here to this class rather than to
            ' whatever the constructor chose.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobuttonstate" and display name "Office
    ''' MsoButtonState".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoButtonStateType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads OfficeMsoButtonStateType.Id, not the Id of a neighbouring class; a
                ' copy-paste slip here would give the wrong type.
                Return OfficeMsoButtonStateType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Differs from "office.msobuttonstyle" in the next class only after
                ' "office.msobutton", so both strings must be kept distinct when edited.
                Return "office.msobuttonstate"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoButtonState"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' The returned value carries "office.msobuttonstate", whatever the value o holds.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msobuttonstyle"; members behave as in the first class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoButtonStyleType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance getter over the shared "office.msobuttonstyle".
                Return OfficeMsoButtonStyleType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msobuttonstyle"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Display form of the same name; Id is its lower-case counterpart with a dot in
                ' place of the space.
                Return "Office MsoButtonStyle"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Delegates to the base class, so there is no separate recognition rule for this type.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocalloutangletype" and display name "Office
    ''' MsoCalloutAngleType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCalloutAngleTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Matches the shared Id exactly; neither holds state.
                Return OfficeMsoCalloutAngleTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowered "MsoCalloutAngleType" is "msocalloutangletype", giving the 26-character
                ' Id "office.msocalloutangletype".
                Return "office.msocalloutangletype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCalloutAngleType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Sets the identifier after construction, after which the result is ready to return.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocalloutdroptype"; IsTypeFor defers entirely to the
    ''' base class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCalloutDropTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same value as OfficeMsoCalloutDropTypeType.Id.
                Return OfficeMsoCalloutDropTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Shares "office.msocallout" with the classes before and after it; only the full
                ' string separates the three.
                Return "office.msocalloutdroptype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCalloutDropType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' This is the only field the method writes; o reaches the constructor and is not
            ' touched again here.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocallouttype" and display name "Office
    ''' MsoCalloutType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCalloutTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads the shared Id of this class, "office.msocallouttype".
                Return OfficeMsoCalloutTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowered "MsoCalloutType" behind the prefix. It is a prefix of no other Id here,
                ' but it starts the same as the angle and drop Ids above.
                Return "office.msocallouttype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCalloutType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Returns the base result without changing it.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocharacterset"; members behave as in the first class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCharacterSetType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance view of "office.msocharacterset".
                Return OfficeMsoCharacterSetType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoCharacterSet" lowered gives "msocharacterset", so the Id is 22 characters
                ' long.
                Return "office.msocharacterset"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCharacterSet"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps "office.msocharacterset" on the new result; o is not examined.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msochartelementtype" and display name "Office
    ''' MsoChartElementType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoChartElementTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same string as the shared Id, read through the class name.
                Return OfficeMsoChartElementTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowered "MsoChartElementType", 19 letters, behind the 7-character prefix gives
                ' 26.
                Return "office.msochartelementtype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoChartElementType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Recognition is left wholly to the base class.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoclipboardformat"; Result tags its value with this Id
    ''' after construction.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoClipboardFormatType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance counterpart of the shared "office.msoclipboardformat".
                Return OfficeMsoClipboardFormatType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoClipboardFormat" lowered is "msoclipboardformat"; the capital F in the name
                ' does not survive.
                Return "office.msoclipboardformat"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoClipboardFormat"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Forwards obj unchanged, so this type has no rule of its own.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocolortype" and display name "Office MsoColorType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoColorTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads OfficeMsoColorTypeType.Id.
                Return OfficeMsoColorTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The lowered enumeration name keeps a single "type": "office.msocolortype".
                Return "office.msocolortype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoColorType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' After this line the result's TypeId is "office.msocolortype" whatever value was
            ' passed in.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocombostyle"; members behave as in the first class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoComboStyleType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same value as the shared Id, "office.msocombostyle".
                Return OfficeMsoComboStyleType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoComboStyle" lowered gives "msocombostyle", a 20-character Id with the
                ' prefix.
                Return "office.msocombostyle"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoComboStyle"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Overwrites the TypeId that New left, so the caller sees this class's identifier.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocommandbarbuttonhyperlinktype" and display name
    ''' "Office MsoCommandBarButtonHyperlinkType"; the longest identifier in this file.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCommandBarButtonHyperlinkTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads the shared Id of this class, the longest string among the Id values here.
                Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowering "MsoCommandBarButtonHyperlinkType" flattens five inner word starts: 32
                ' letters behind the 7-character prefix gives 39.
                Return "office.msocommandbarbuttonhyperlinktype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCommandBarButtonHyperlinkType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            ' The finished result goes straight back to the caller and is not cached.
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoconnectortype" and display name "Office
    ''' MsoConnectorType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoConnectorTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance view of "office.msoconnectortype".
                Return OfficeMsoConnectorTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoConnectorType" becomes "msoconnectortype", so the Id is
                ' "office.msoconnectortype".
                Return "office.msoconnectortype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoConnectorType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' The base class decides; this override adds nothing.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocontrololeusage"; the upper-case run "OLE" is
    ''' lowered with everything else.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoControlOLEUsageType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads OfficeMsoControlOLEUsageType.Id, whose class name keeps the upper-case
                ' "OLE".
                Return OfficeMsoControlOLEUsageType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msocontrololeusage"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Keeps "OLE" in capitals, unlike Id, so a case-sensitive comparison between the
                ' two would not match.
                Return "Office MsoControlOLEUsage"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Tags the result with "office.msocontrololeusage", lower case throughout.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocontroltype" and display name "Office
    ''' MsoControlType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoControlTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same string as the shared Id, "office.msocontroltype".
                Return OfficeMsoControlTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Starts like "office.msocontrololeusage" above but is a separate identifier; only
                ' a match on the whole string tells them apart.
                Return "office.msocontroltype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoControlType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Recognition is delegated entirely to the base class.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType. All letters are lowered in the Id, so "MsoCTPDockPositionRestrict"
    ''' becomes "office.msoctpdockpositionrestrict", while the display name keeps "CTP".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCTPDockPositionRestrictType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance view of "office.msoctpdockpositionrestrict".
                Return OfficeMsoCTPDockPositionRestrictType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Longer than the Id of the next class by the ending "restrict"; code that matches
                ' on prefixes would confuse the two, so whole-string comparison is what keeps them
                ' apart.
                Return "office.msoctpdockpositionrestrict"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCTPDockPositionRestrict"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' After this line the result reports "office.msoctpdockpositionrestrict" whatever o
            ' is.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msoctpdockposition". It shares a prefix with the class
    ''' above, but the two Ids are distinct strings.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCTPDockPositionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Reads OfficeMsoCTPDockPositionType.Id, not the Restrict class's Id above.
                Return OfficeMsoCTPDockPositionType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoCTPDockPosition" lowered gives "msoctpdockposition", a 25-character Id with
                ' the prefix.
                Return "office.msoctpdockposition"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCTPDockPosition"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Assigned after construction, like the Restrict class's Result, but with this class's
            ' shorter Id.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocustomxmlnodetype" and display name "Office
    ''' MsoCustomXMLNodeType".
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCustomXMLNodeTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Same value as the shared Id, "office.msocustomxmlnodetype".
                Return OfficeMsoCustomXMLNodeTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "MsoCustomXMLNodeType" lowered: "XML" becomes "xml", giving
                ' "office.msocustomxmlnodetype".
                Return "office.msocustomxmlnodetype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Keeps "XML" in capitals, so Name and Id differ in case here as well as in
                ' prefix.
                Return "Office MsoCustomXMLNodeType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Exported IResultType with Id "office.msocustomxmlvalidationerrortype"; members behave as in
    ''' the first class.
    ''' </summary>
    <Export(GetType(IResultType))> Public Class OfficeMsoCustomXMLValidationErrorTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                ' Instance getter over the shared Id of this class, the last one in the file.
                Return OfficeMsoCustomXMLValidationErrorTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lowering "MsoCustomXMLValidationErrorType" gives 31 letters, so the Id is 38
                ' characters, one fewer than the command-bar Id.
                Return "office.msocustomxmlvalidationerrortype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoCustomXMLValidationErrorType"
            End Get
        End Property

        Public Shared Function Result(ByVal o) As Result
            Dim res As New Result(Nothing, o)
            ' Sets "office.msocustomxmlvalidationerrortype" on the new result before it is
            ' returned.
            res.TypeId = Id
            Return res
        End Function

        Public Overrides Function IsTypeFor(obj) As Boolean
            ' Like every class in this file, it forwards to the base check without change.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
End Namespace
