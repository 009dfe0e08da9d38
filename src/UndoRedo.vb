''' <summary>
''' A shared history of editor states. Three parallel lists record the DrawMap index, the NodeMap
''' index and the Sprite location for each step, and UndoIdx marks the current entry. The three
''' setters must store the shared objects before Setup, Add, Undo, Redo or Dispose touch them. Add
''' cuts off any redo entries and appends the present state, while Undo and Redo move the cursor and
''' write the stored state back into all three objects.
''' </summary>
Public Class UndoRedo

    Private Shared Pict As Sprite
    Private Shared Dmap As DrawMap
    Private Shared Nmap As NodeMap

    ''' <summary>
    ''' Position of the current entry in the three lists, which are always grown and cut together. A
    ''' value of -1 means there is no history.
    ''' </summary>
    Private Shared UndoIdx As Integer = -1

    Private Shared PictPoss As New List(Of Point)
    Private Shared DmapIdxs As New List(Of Integer)
    Private Shared NmapIdxs As New List(Of Integer)

    Public Shared Sub setPicture(ByRef p As Sprite)
        Try

            Pict = p

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Shared Sub setDrawMap(ByRef d As DrawMap)
        Try

            Dmap = d

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Shared Sub setNodeMap(ByRef n As NodeMap)
        Try

            Nmap = n

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records a step only when the DrawMap index is -1 or the point at that index has StartFlg
    ''' set. Any other call adds nothing.
    ''' </summary>
    Public Shared Sub Setup()
        Try

            If Dmap.Index = -1 Then
                Call Add()
                Exit Sub
            End If


            If Dmap.PointList(Dmap.Index).StartFlg Then
                Call Add()
            End If

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Entries past the current one are dropped before appending. With entries 0 to 4 and UndoIdx
    ''' 2, Add keeps 0 to 2 and writes the new state as entry 3.
    ''' </summary>
    Public Shared Sub Add()
        Try

            UndoIdx += 1

            If UndoIdx < DmapIdxs.Count Then
                DmapIdxs = DmapIdxs.GetRange(0, UndoIdx)
                NmapIdxs = NmapIdxs.GetRange(0, UndoIdx)
                PictPoss = PictPoss.GetRange(0, UndoIdx)
            End If

            DmapIdxs.Add(Dmap.Index)
            NmapIdxs.Add(Nmap.Index)
            PictPoss.Add(Pict.Location)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub

    Public Shared Sub Undo()
        Try

            ' Entry 0 is the earliest state, and undo never moves below it, which matches CanUndo.
            If UndoIdx < 1 Then Exit Sub

            UndoIdx -= 1

            Dmap.Index = DmapIdxs(UndoIdx)
            Nmap.Index = NmapIdxs(UndoIdx)
            Pict.Location = PictPoss(UndoIdx)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Shared Sub Redo()
        Try

            ' Returns at the newest entry, which matches CanRedo.
            If UndoIdx >= DmapIdxs.Count - 1 Then Exit Sub

            UndoIdx += 1

            Dmap.Index = DmapIdxs(UndoIdx)
            Nmap.Index = NmapIdxs(UndoIdx)
            Pict.Location = PictPoss(UndoIdx)

        Catch ex As Exception
            LogKit.Write(System.Reflection.MethodBase.GetCurrentMethod, ex.Message)
        End Try
    End Sub
    Public Shared Function CanUndo() As Boolean
        Return UndoIdx >= 1
    End Function

    ''' <summary>
    ''' Resetting the indices to -1 makes the next Setup call record a fresh first entry.
    ''' </summary>
    Public Shared Sub Dispose()
        Try

            DmapIdxs.Clear()
            NmapIdxs.Clear()
            PictPoss.Clear()

            Dmap.Index = -1
            Nmap.Index = -1

            UndoIdx = -1

        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function CanRedo() As Boolean
        Return UndoIdx < DmapIdxs.Count - 1
    End Function

End Class
