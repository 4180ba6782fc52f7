' Acts as a toggle button built on a PictureBox: each click flips a pressed state, shown as a
' sunken 3D border when pressed and no border otherwise. Its image is taken by key from an
' ImageList, and setting the list and the key in either order applies the image.
Option Explicit On
Option Strict On
Imports System

Friend Class PushButton
    Inherits PictureBox
    ' Fields
    Private buttonPressed As Boolean = False
    Private pic As New PictureBox
    Private picList As ImageList
    Private picKey As String
    ' Properties
    Public Property Pressed() As Boolean
        Get
            Return buttonPressed
        End Get
        Set(ByVal Value As Boolean)
            buttonPressed = Value

            If (buttonPressed) Then
                Me.BorderStyle = BorderStyle.Fixed3D
            Else
                Me.BorderStyle = BorderStyle.None
            End If

            ' Forces an immediate repaint so the border change appears before the setter returns.
            Me.Update()
        End Set
    End Property

    Public Property ImageList() As ImageList
        Get
            Return picList
        End Get
        Set(ByVal Value As ImageList)
            picList = Value
            ' A list set before any key changes no image; the key setter applies it later.
            If Not IsNothing(picList) AndAlso Not IsNothing(picKey) AndAlso picKey IsNot String.Empty Then
                Me.Image = picList.Images.Item(picKey)
            End If
        End Set
    End Property

    Public Property ImageKey() As String
        Get
            Return picKey
        End Get
        Set(ByVal Value As String)
            picKey = Value
            If Not IsNothing(picList) Then
                Me.Image = picList.Images.Item(picKey)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Clicks go through the Pressed setter so the border follows the state; two clicks return to
    ''' unpressed.
    ''' </summary>
    Private Sub PushButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        '
        ' Toggle the pressed state
        '
        Pressed = Not Pressed

    End Sub

    ' Constructor
    Public Sub New()
        MyBase.New()
        'Default Values
        Me.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub


End Class
