Option Strict On
Option Explicit On
Imports System.Drawing
''' <summary>
''' Keeps the drag start state. NewLocation moves the control by the mouse offset, so a start
''' location of (100,50), a press at (10,10) and the mouse now at (25,5) give (115,45). Both mouse
''' points must be in the same coordinate space.
''' </summary>
Public Class ClassDragCtrlInf
    'Drag Information
    'Declares the variables that hold the coordinates in which the button was pressed, as well as the location of the button, when the form is clicked and
    'the image button is pressed.
    Property InitialMouseCoords As Point
    Property InitialLocation As Point

    'Define the drag information
    Public Sub New(ByVal MouseCoords As Point, ByVal Location As Point)
        Me.InitialMouseCoords = MouseCoords
        Me.InitialLocation = Location
    End Sub

    'Change the location of the image when moved 
    Public Function NewLocation(ByVal MouseCoords As Point) As Point
        'This line of code gets the new location of the picture control every time the mouse is moved. It uses the original coordinates in
        'InitialLocation, and adds the difference between the new MouseCoords and the InitialMouseCoords
        Return New Point(CInt(Me.InitialLocation.X + (MouseCoords.X - Me.InitialMouseCoords.X)), CInt(Me.InitialLocation.Y + (MouseCoords.Y - Me.InitialMouseCoords.Y)))
    End Function

End Class
