''' <summary>
''' Records the layout of a Windows Forms form at one client size and later rescales its controls in
''' proportion to the form's current client size. addHashTable must run first. It stores the
''' baseline ClientSize in meClientSize and fills htControls with each reached control's
''' parent-relative bounds, keyed by Name. Anpassen then walks the same container shapes, reads each
''' control's recorded Rectangle and divides it by the ratio of baseline to current client size.
''' Both methods descend through a fixed set of nesting patterns rather than recursing, so a control
''' outside these patterns is neither recorded nor resized, and any new nesting must be added to
''' both walks in step.
''' </summary>
Public Class clsAufloesung
    ''' <summary>
    ''' Client size of the form when addHashTable last ran, and the baseline every scale factor in
    ''' Anpassen is measured against. Until addHashTable runs it stays 0 by 0.
    ''' </summary>
    Dim meClientSize As Size = New Size

    ''' <summary>
    ''' Every pass starts from the recorded rectangles and never from the current bounds. Calling
    ''' this repeatedly, or setting the same control twice in one pass, therefore gives the same
    ''' result, and rounding errors do not build up over many resizes.
    ''' </summary>
    Public Sub Anpassen(frm As Form)

        Dim ctrl_1, ctrl_2, ctrl_3, ctrl_4, ctrl_5, ctrl_6 As Control
        Dim faktor_width As Double
        Dim faktor_height As Double
        Dim Rec As Rectangle

        Try

            ctrl_2 = Nothing

            ' The factors are baseline over current size, so dividing a recorded value by them
            ' multiplies it by current over baseline. With a baseline of 800 by 600 and a current
            ' client area of 1200 by 900, both factors are about 0.667, and every control grows by
            ' half. Integer operands with / give a Double, so a current width of 0 yields Infinity
            ' rather than an exception.
            faktor_width = (meClientSize.Width) / (frm.ClientSize.Width)
            faktor_height = (meClientSize.Height) / (frm.ClientSize.Height)

            ' An exception anywhere inside this loop ends the whole pass at the outer Catch.
            ' Controls after the failing one keep their previous bounds.
            For Each ctrl_1 In frm.Controls 'alle Controls auf dem Form durchlaufen

                '...und wieder auf die ursprünglichen Größen zurücksetzen
                Rec = htControls(ctrl_1.Name)

                ' Worked number: a recorded Left of 100 with factor 0.667 becomes 150. Assigning
                ' the Double quotient to the Integer property rounds to the nearest value, with
                ' halves going to even, so a recorded width of 75 at factor 2 gives 37.5 and then
                ' 38. With an infinite factor every value becomes 0, and a later call with a
                ' nonzero size recomputes from the table and restores the controls.
                ctrl_1.Left = Rec.Left / faktor_width
                ctrl_1.Top = Rec.Top / faktor_height
                ctrl_1.Width = Rec.Width / faktor_width
                ctrl_1.Height = Rec.Height / faktor_height

                ' For a SplitContainer, its two panels are rescaled, and below them the controls
                ' placed in those panels, matching the split container branch in addHashTable.
                If TypeOf (ctrl_1) Is SplitContainer Then
                    For Each ctrl_2 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen

                        '...und wieder auf die ursprünglichen Größen zurücksetzen
                        Rec = htControls(ctrl_2.Name)

                        ctrl_2.Left = Rec.Left / faktor_width
                        ctrl_2.Top = Rec.Top / faktor_height
                        ctrl_2.Width = Rec.Width / faktor_width
                        ctrl_2.Height = Rec.Height / faktor_height


                        ' SplitterPanel derives from Panel, so this branch reaches the controls
                        ' placed inside each split panel.
                        If TypeOf (ctrl_2) Is Panel Then
                            For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen

                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_3.Name)

                                ctrl_3.Left = Rec.Left / faktor_width
                                ctrl_3.Top = Rec.Top / faktor_height
                                ctrl_3.Width = Rec.Width / faktor_width
                                ctrl_3.Height = Rec.Height / faktor_height


                                ctrl_3.Refresh()
                            Next
                        End If

                        ' This condition repeats the outer test and so always holds here. For each
                        ' panel it rescales both panels and their children again from the same
                        ' rectangles, which yields the same bounds as before.
                        If TypeOf (ctrl_1) Is SplitContainer Then
                            For Each ctrl_3 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen

                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_3.Name)

                                ctrl_3.Left = Rec.Left / faktor_width
                                ctrl_3.Top = Rec.Top / faktor_height
                                ctrl_3.Width = Rec.Width / faktor_width
                                ctrl_3.Height = Rec.Height / faktor_height


                                If TypeOf (ctrl_3) Is Panel Then
                                    For Each ctrl_4 In ctrl_3.Controls

                                        '...und wieder auf die ursprünglichen Größen zurücksetzen
                                        Rec = htControls(ctrl_4.Name)

                                        ctrl_4.Left = Rec.Left / faktor_width
                                        ctrl_4.Top = Rec.Top / faktor_height
                                        ctrl_4.Width = Rec.Width / faktor_width
                                        ctrl_4.Height = Rec.Height / faktor_height


                                        ' A failing redraw of one grandchild is swallowed here, so
                                        ' it neither stops this loop nor reaches the outer Catch.
                                        Try
                                            ctrl_4.Refresh()
                                        Catch ex As Exception

                                        End Try
                                    Next
                                End If

                                ctrl_3.Refresh()
                            Next
                        End If

                        ctrl_2.Refresh()
                    Next

                End If

                ' Group boxes on the form get two levels: their direct children and, for a nested
                ' GroupBox, that box's children.
                If TypeOf (ctrl_1) Is GroupBox Then
                    For Each ctrl_2 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen

                        '...und wieder auf die ursprünglichen Größen zurücksetzen
                        Rec = htControls(ctrl_2.Name)

                        ctrl_2.Left = Rec.Left / faktor_width
                        ctrl_2.Top = Rec.Top / faktor_height
                        ctrl_2.Width = Rec.Width / faktor_width
                        ctrl_2.Height = Rec.Height / faktor_height


                        If TypeOf (ctrl_2) Is GroupBox Then
                            For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen

                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_3.Name)

                                ctrl_3.Left = Rec.Left / faktor_width
                                ctrl_3.Top = Rec.Top / faktor_height
                                ctrl_3.Width = Rec.Width / faktor_width
                                ctrl_3.Height = Rec.Height / faktor_height


                                ctrl_3.Refresh()
                            Next
                        End If


                        ctrl_2.Refresh()
                    Next
                End If

                ' For a GroupBox or Panel on the panel, two further levels are rescaled.
                If TypeOf (ctrl_1) Is Panel Then

                    ' Direct children of a top-level Panel. addHashTable records the same children
                    ' in its Panel branch.
                    For Each ctrl_3 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen

                        '...und wieder auf die ursprünglichen Größen zurücksetzen
                        Rec = htControls(ctrl_3.Name)

                        ctrl_3.Left = Rec.Left / faktor_width
                        ctrl_3.Top = Rec.Top / faktor_height
                        ctrl_3.Width = Rec.Width / faktor_width
                        ctrl_3.Height = Rec.Height / faktor_height


                        If TypeOf (ctrl_3) Is GroupBox Or TypeOf (ctrl_3) Is Panel Then
                            For Each ctrl_5 In ctrl_3.Controls 'alle Controls auf dem Form durchlaufen

                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_5.Name)

                                ctrl_5.Left = Rec.Left / faktor_width
                                ctrl_5.Top = Rec.Top / faktor_height
                                ctrl_5.Width = Rec.Width / faktor_width
                                ctrl_5.Height = Rec.Height / faktor_height

                                ctrl_5.Refresh()

                                ' This grandchild level runs for every child of ctrl_5, whatever
                                ' its type, matching the unconditional inner loop in addHashTable.
                                For Each ctrl_6 In ctrl_5.Controls

                                    '...und wieder auf die ursprünglichen Größen zurücksetzen
                                    Rec = htControls(ctrl_6.Name)

                                    ctrl_6.Left = Rec.Left / faktor_width
                                    ctrl_6.Top = Rec.Top / faktor_height
                                    ctrl_6.Width = Rec.Width / faktor_width
                                    ctrl_6.Height = Rec.Height / faktor_height


                                    ctrl_6.Refresh()
                                Next
                            Next
                        End If
                        ctrl_3.Refresh()
                    Next
                End If

                ' Children of a TabControl are its tab pages. The pages themselves get no new
                ' bounds here; only the controls on them are read from the table and rescaled.
                If TypeOf (ctrl_1) Is TabControl Then
                    For Each ctrl_3 In ctrl_1.Controls
                        For Each ctrl_4 In ctrl_3.Controls  'alle Controls auf dem Form durchlaufen

                            ' GbxLiter is not recorded by addHashTable and keeps its bounds.
                            If Not ctrl_4.Name Is "GbxLiter" Then
                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_4.Name)

                                ctrl_4.Left = Rec.Left / faktor_width
                                ctrl_4.Top = Rec.Top / faktor_height
                                ctrl_4.Width = Rec.Width / faktor_width
                                ctrl_4.Height = Rec.Height / faktor_height
                            End If
                            ' The redraw happens whether or not the control was rescaled, so an
                            ' excluded control is still repainted after its neighbours move.
                            ctrl_4.Refresh()

                            ' A GroupBox on a tab page gets its children rescaled and, for a
                            ' nested GroupBox, one level further.
                            If TypeOf (ctrl_4) Is GroupBox Then
                                For Each ctrl_5 In ctrl_4.Controls 'alle Controls auf dem Form durchlaufen

                                    '...und wieder auf die ursprünglichen Größen zurücksetzen
                                    Rec = htControls(ctrl_5.Name)

                                    ctrl_5.Left = Rec.Left / faktor_width
                                    ctrl_5.Top = Rec.Top / faktor_height
                                    ctrl_5.Width = Rec.Width / faktor_width
                                    ctrl_5.Height = Rec.Height / faktor_height
                                    ctrl_5.Refresh()


                                    If TypeOf (ctrl_5) Is GroupBox Then
                                        For Each ctrl_2 In ctrl_5.Controls 'alle Controls auf dem Form durchlaufen

                                            '...und wieder auf die ursprünglichen Größen zurücksetzen
                                            Rec = htControls(ctrl_2.Name)

                                            ctrl_2.Left = Rec.Left / faktor_width
                                            ctrl_2.Top = Rec.Top / faktor_height
                                            ctrl_2.Width = Rec.Width / faktor_width
                                            ctrl_2.Height = Rec.Height / faktor_height
                                            ctrl_2.Refresh()

                                        Next


                                    End If
                                Next
                            End If

                            ' Controls parented to a PictureBox on a tab page are handled like
                            ' those of a GroupBox, including one nested GroupBox level.
                            If TypeOf (ctrl_4) Is PictureBox Then
                                For Each ctrl_5 In ctrl_4.Controls 'alle Controls auf dem Form durchlaufen

                                    '...und wieder auf die ursprünglichen Größen zurücksetzen
                                    Rec = htControls(ctrl_5.Name)

                                    ctrl_5.Left = Rec.Left / faktor_width
                                    ctrl_5.Top = Rec.Top / faktor_height
                                    ctrl_5.Width = Rec.Width / faktor_width
                                    ctrl_5.Height = Rec.Height / faktor_height
                                    ctrl_5.Refresh()


                                    If TypeOf (ctrl_5) Is GroupBox Then
                                        For Each ctrl_2 In ctrl_5.Controls 'alle Controls auf dem Form durchlaufen

                                            '...und wieder auf die ursprünglichen Größen zurücksetzen
                                            Rec = htControls(ctrl_2.Name)

                                            ctrl_2.Left = Rec.Left / faktor_width
                                            ctrl_2.Top = Rec.Top / faktor_height
                                            ctrl_2.Width = Rec.Width / faktor_width
                                            ctrl_2.Height = Rec.Height / faktor_height
                                            ctrl_2.Refresh()

                                        Next


                                    End If
                                Next
                            End If

                            ' For a TabControl nested on a tab page, its pages are rescaled from
                            ' the table here, unlike the outer control's pages, and then the
                            ' controls on each page are rescaled.
                            If TypeOf (ctrl_4) Is TabControl Then
                                For Each ctrl_5 In ctrl_4.Controls 'alle Controls auf dem Form durchlaufen

                                    '...und wieder auf die ursprünglichen Größen zurücksetzen
                                    Rec = htControls(ctrl_5.Name)

                                    ctrl_5.Left = Rec.Left / faktor_width
                                    ctrl_5.Top = Rec.Top / faktor_height
                                    ctrl_5.Width = Rec.Width / faktor_width
                                    ctrl_5.Height = Rec.Height / faktor_height
                                    ctrl_5.Refresh()


                                    If TypeOf (ctrl_5) Is TabPage Then
                                        For Each ctrl_2 In ctrl_5.Controls 'alle Controls auf dem Form durchlaufen

                                            '...und wieder auf die ursprünglichen Größen zurücksetzen
                                            Rec = htControls(ctrl_2.Name)

                                            ctrl_2.Left = Rec.Left / faktor_width
                                            ctrl_2.Top = Rec.Top / faktor_height
                                            ctrl_2.Width = Rec.Width / faktor_width
                                            ctrl_2.Height = Rec.Height / faktor_height
                                            ctrl_2.Refresh()

                                        Next


                                    End If
                                Next
                            End If

                            ' A DataGridView on a tab page was already rescaled above from the
                            ' same rectangle, so this sets identical bounds and redraws it again.
                            If TypeOf (ctrl_4) Is DataGridView Then
                                '...und wieder auf die ursprünglichen Größen zurücksetzen
                                Rec = htControls(ctrl_4.Name)

                                ctrl_4.Left = Rec.Left / faktor_width
                                ctrl_4.Top = Rec.Top / faktor_height
                                ctrl_4.Width = Rec.Width / faktor_width
                                ctrl_4.Height = Rec.Height / faktor_height
                                ctrl_4.Refresh()
                            End If

                        Next

                        ctrl_3.Refresh()
                    Next
                End If


                ' The top-level control is redrawn last, after all its reached descendants have
                ' their new bounds.
                ctrl_1.Refresh()
            Next


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Captures the baseline. It replaces the table, stores the form's current client size, and
    ''' records Location and Size for every control the fixed walk reaches. Calling it again makes
    ''' the current layout the new baseline for Anpassen.
    ''' </summary>
    Public Sub addHashTable(frm As Form)
        ' A new table on each call, so entries from an earlier baseline never mix with the current
        ' one.
        htControls = New Hashtable
        Dim ctrl_1, ctrl_2, ctrl_3, ctrl_4, ctrl_5 As Control

        Try

            ' Stored before the controls so that the size and the rectangles describe the same
            ' moment. Anpassen compares the form's size against this value.
            meClientSize = frm.ClientSize

            'Alle Controls in eine Hashtable einlesen.
            For Each ctrl_1 In frm.Controls
                ' Hashtable.Add throws on a key already present, and the exception is swallowed
                ' here. For duplicate names, only the first reached control's rectangle is kept,
                ' and Anpassen scales every control with that name from it.
                Try
                    ' Location is relative to the control's parent, so each rectangle only fits
                    ' the parent it was recorded under. Scaling parent and child by the same
                    ' factors keeps them in proportion.
                    htControls.Add(ctrl_1.Name, New Rectangle(ctrl_1.Location, ctrl_1.Size))
                Catch ex As Exception

                End Try

                ' For split containers, each panel and the controls in each panel are recorded.
                If TypeOf (ctrl_1) Is SplitContainer Then
                    For Each ctrl_2 In ctrl_1.Controls

                        Try
                            htControls.Add(ctrl_2.Name, New Rectangle(ctrl_2.Location, ctrl_2.Size))
                        Catch ex As Exception

                        End Try


                        If TypeOf (ctrl_2) Is Panel Then
                            For Each ctrl_3 In ctrl_2.Controls
                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try
                            Next
                        End If

                        ' This condition repeats the outer one and always holds. The panels and
                        ' their children are added again, each repeated Add fails on the existing
                        ' key and is ignored, and the table stays unchanged.
                        If TypeOf (ctrl_1) Is SplitContainer Then
                            For Each ctrl_3 In ctrl_1.Controls
                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try

                                If TypeOf (ctrl_3) Is Panel Then
                                    For Each ctrl_4 In ctrl_3.Controls
                                        Try
                                            htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                        Catch ex As Exception

                                        End Try
                                    Next
                                End If
                            Next
                        End If

                    Next

                End If

                ' For group boxes, the direct children and the children of a nested GroupBox are
                ' recorded, the same two levels Anpassen rescales.
                If TypeOf (ctrl_1) Is GroupBox Then
                    For Each ctrl_2 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen


                        Try
                            htControls.Add(ctrl_2.Name, New Rectangle(ctrl_2.Location, ctrl_2.Size))
                        Catch ex As Exception

                        End Try

                        If TypeOf (ctrl_2) Is GroupBox Then
                            For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen

                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try

                            Next
                        End If

                    Next
                End If

                ' For panels, the direct children are recorded. For a Panel or GroupBox child, two
                ' further levels are recorded.
                If TypeOf (ctrl_1) Is Panel Then

                    For Each ctrl_2 In ctrl_1.Controls 'alle Controls auf dem Form durchlaufen

                        Try
                            htControls.Add(ctrl_2.Name, New Rectangle(ctrl_2.Location, ctrl_2.Size))
                        Catch ex As Exception

                        End Try

                        If TypeOf (ctrl_2) Is Panel Or TypeOf (ctrl_2) Is GroupBox Then
                            For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen

                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try

                                ' Taken for every grandchild regardless of its type, matching the
                                ' unconditional innermost loop in the Panel branch of Anpassen.
                                For Each ctrl_4 In ctrl_3.Controls

                                    Try
                                        htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                    Catch ex As Exception

                                    End Try

                                Next
                            Next

                        End If

                    Next
                End If

                ' For tab controls, each page is recorded, then the controls on the page.
                ' GroupBox, PictureBox and nested TabControl children are followed one or two
                ' levels deeper.
                If TypeOf (ctrl_1) Is TabControl Then

                    For Each ctrl_2 In ctrl_1.Controls

                        ' Pages are recorded here, although Anpassen does not write their bounds
                        ' back for a top-level TabControl.
                        Try
                            htControls.Add(ctrl_2.Name, New Rectangle(ctrl_2.Location, ctrl_2.Size))
                        Catch ex As Exception

                        End Try

                        For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen

                            ' The name tested here must match the one tested in Anpassen. If this
                            ' control is a GroupBox, its children are still recorded below.
                            If Not ctrl_3.Name Is "GbxLiter" Then
                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try
                            End If

                            ' A GroupBox on a tab page: its children are recorded, and for a
                            ' nested GroupBox, that box's children too.
                            If TypeOf (ctrl_3) Is GroupBox Then
                                For Each ctrl_4 In ctrl_3.Controls
                                    Try
                                        htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                    Catch ex As Exception

                                    End Try

                                    If TypeOf (ctrl_4) Is GroupBox Then
                                        For Each ctrl_5 In ctrl_4.Controls
                                            Try
                                                htControls.Add(ctrl_5.Name, New Rectangle(ctrl_5.Location, ctrl_5.Size))
                                            Catch ex As Exception

                                            End Try
                                        Next
                                    End If
                                Next
                            End If

                            ' Controls parented to a PictureBox on a tab page are recorded like a
                            ' GroupBox's, with one nested GroupBox level.
                            If TypeOf (ctrl_3) Is PictureBox Then
                                For Each ctrl_4 In ctrl_3.Controls
                                    Try
                                        htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                    Catch ex As Exception

                                    End Try

                                    If TypeOf (ctrl_4) Is GroupBox Then
                                        For Each ctrl_5 In ctrl_4.Controls
                                            Try
                                                htControls.Add(ctrl_5.Name, New Rectangle(ctrl_5.Location, ctrl_5.Size))
                                            Catch ex As Exception

                                            End Try
                                        Next
                                    End If
                                Next
                            End If

                            ' A nested TabControl: its pages and every control on each page are
                            ' recorded, matching the two levels Anpassen rescales.
                            If TypeOf (ctrl_3) Is TabControl Then
                                For Each ctrl_4 In ctrl_3.Controls
                                    Try
                                        htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                    Catch ex As Exception

                                    End Try

                                    For Each ctrl_5 In ctrl_4.Controls
                                        Try
                                            htControls.Add(ctrl_5.Name, New Rectangle(ctrl_5.Location, ctrl_5.Size))
                                        Catch ex As Exception

                                        End Try
                                    Next
                                Next
                            End If

                        Next

                        ' For a TabControl child at this level, its own bounds, its pages and
                        ' their controls are added. Keys already present are skipped through the
                        ' swallowed Add failure.
                        If TypeOf (ctrl_2) Is TabControl Then
                            Try
                                htControls.Add(ctrl_2.Name, New Rectangle(ctrl_2.Location, ctrl_2.Size))
                            Catch ex As Exception

                            End Try

                            For Each ctrl_3 In ctrl_2.Controls 'alle Controls auf dem Form durchlaufen
                                Try
                                    htControls.Add(ctrl_3.Name, New Rectangle(ctrl_3.Location, ctrl_3.Size))
                                Catch ex As Exception

                                End Try


                                For Each ctrl_4 In ctrl_3.Controls
                                    Try
                                        htControls.Add(ctrl_4.Name, New Rectangle(ctrl_4.Location, ctrl_4.Size))
                                    Catch ex As Exception

                                    End Try
                                Next

                            Next

                        End If

                    Next
                End If


            Next

        Catch ex As Exception

        End Try

    End Sub

End Class
