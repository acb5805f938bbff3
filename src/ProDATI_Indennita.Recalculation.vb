Imports C1.Win.C1TrueDBGrid

Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recalculates the derived columns of the section that owns the edited column. Each section
    ''' runs one chain: area = length × width, compensation = area × rate per square metre, and
    ''' total = compensation plus its percentage surcharge. Only one branch per section runs, so an
    ''' edit starts the chain at the edited step and keeps the values before it.
    ''' </summary>
    Private Sub C1TrueDBGrid2_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles C1TrueDBGrid2.BeforeColUpdate
        ' Every section, the surcharge defaults and the save button share this one Try block. An
        ' exception in any step skips all later sections and leaves the save button as it was. The
        ' handler never reads or changes e, so nothing here cancels the cell edit itself.
        Try
            ' Every section's surcharge is defaulted on every edit, not only the edited section,
            ' so the later Double.Parse of a surcharge never gets a blank. In VB a string compared
            ' with = Nothing matches the empty string, and DBNull.ToString gives an empty string,
            ' so a DBNull surcharge also becomes 0.
            If C1TrueDBGrid2.Columns("OCCUPARE_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                ' The integer 0 written here later turns into "0" through ToString, and
                ' Double.Parse reads it as 0. A section with no surcharge therefore gets a total
                ' equal to its compensation: 350 + (350 / 100) × 0 = 350.
                C1TrueDBGrid2.Columns("OCCUPARE_MAGGIORAZIONIPERC").Value = 0
            End If
            ' The easement surcharge is filled in even when the edit is in another section, so the
            ' row can change in a column the user did not touch.
            If C1TrueDBGrid2.Columns("ASSERVIRE_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                C1TrueDBGrid2.Columns("ASSERVIRE_MAGGIORAZIONIPERC").Value = 0
            End If
            If C1TrueDBGrid2.Columns("ESPROPRIARE_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                C1TrueDBGrid2.Columns("ESPROPRIARE_MAGGIORAZIONIPERC").Value = 0
            End If
            ' The three extra sections get the same default as the first three, because their
            ' totals use the same formula.
            If C1TrueDBGrid2.Columns("IND_EXTRA1_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                C1TrueDBGrid2.Columns("IND_EXTRA1_MAGGIORAZIONIPERC").Value = 0
            End If
            If C1TrueDBGrid2.Columns("IND_EXTRA2_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                C1TrueDBGrid2.Columns("IND_EXTRA2_MAGGIORAZIONIPERC").Value = 0
            End If
            If C1TrueDBGrid2.Columns("IND_EXTRA3_MAGGIORAZIONIPERC").Value.ToString() = Nothing Then
                C1TrueDBGrid2.Columns("IND_EXTRA3_MAGGIORAZIONIPERC").Value = 0
            End If

            ' The edited column is matched by its DataField text. A column whose field is renamed
            ' no longer matches, and its section is left unchanged.
            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_LARGHEZZA") Then
                ' Double.Parse converts with the current culture, so the decimal separator follows
                ' the user's regional settings. A non-numeric length, width or rate throws here
                ' and goes straight to the handler below; a step whose inputs are blank is skipped.
                If C1TrueDBGrid2.Columns("OCCUPARE_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("OCCUPARE_LARGHEZZA").Value.ToString() <> Nothing Then
                    ' The product is stored as an unrounded Double. For example, 0.1 × 3 gives
                    ' 0.30000000000000004, not 0.3.
                    C1TrueDBGrid2.Columns("OCCUPARE_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_LARGHEZZA").Value)
                End If
                ' This guard runs even when the area step above was skipped. A blank width
                ' therefore leaves the old area in place, and if that old area and the rate are
                ' filled in, the compensation is rebuilt from the old area.
                If C1TrueDBGrid2.Columns("OCCUPARE_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("OCCUPARE_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    ' This reads back the area just written above, and the total on the next line
                    ' reads back this compensation. These three lines must keep their order, or they
                    ' compute from the previous values.
                    C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITAEUROMQ").Value)
                    ' Total = compensation + compensation / 100 × surcharge. Example: length 20 and
                    ' width 5 give area 100. At 3.5 per square metre the compensation is 350. A 10
                    ' percent surcharge adds 35, for a total of 385.
                    C1TrueDBGrid2.Columns("OCCUPARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_INDENNITAEUROMQ") Then
                ' Entered through the area or the rate, the area is taken as it stands and is not
                ' rebuilt from length and width, so a typed area is kept.
                C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITAEUROMQ").Value)
                ' This branch has no blank check, unlike the length and width branch. A blank area
                ' or rate reaches Double.Parse, which throws, and control passes to the Catch
                ' block with the later sections not recalculated. Example: compensation 200 with a
                ' 5 percent surcharge gives 200 + 2 × 5 = 210.
                C1TrueDBGrid2.Columns("OCCUPARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_MAGGIORAZIONIPERC").Value))


            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "OCCUPARE_MAGGIORAZIONIPERC") Then
                ' Only the total follows. A compensation typed by hand is kept even when it
                ' differs from area × rate.
                C1TrueDBGrid2.Columns("OCCUPARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("OCCUPARE_MAGGIORAZIONIPERC").Value))

            End If
            '****************************************************************************************************************************************************
            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_LARGHEZZA") Then
                ' Easement uses the same chain as temporary occupation. Each section writes only
                ' its own columns, so an edit here leaves the other sections' derived values as
                ' they are.
                If C1TrueDBGrid2.Columns("ASSERVIRE_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("ASSERVIRE_LARGHEZZA").Value.ToString() <> Nothing Then
                    ' Example: length 40 and width 2.5 give an easement area of 100.
                    C1TrueDBGrid2.Columns("ASSERVIRE_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_LARGHEZZA").Value)
                End If
                ' As in the first section, this uses whatever area is now in the row, whether it
                ' was just rebuilt or kept from before.
                If C1TrueDBGrid2.Columns("ASSERVIRE_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITAEUROMQ").Value)
                    ' A negative surcharge lowers the total. For example, compensation 350 with
                    ' −10 gives 350 − 35 = 315.
                    C1TrueDBGrid2.Columns("ASSERVIRE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_INDENNITAEUROMQ") Then
                ' When the edit starts at the area or the rate, the length and width are neither
                ' read nor checked.
                C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITAEUROMQ").Value)
                C1TrueDBGrid2.Columns("ASSERVIRE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_MAGGIORAZIONIPERC").Value))


            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ASSERVIRE_MAGGIORAZIONIPERC") Then
                ' The surcharge is read only here, at the last step of the chain. Changing the
                ' surcharge therefore never touches the area or the compensation.
                C1TrueDBGrid2.Columns("ASSERVIRE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ASSERVIRE_MAGGIORAZIONIPERC").Value))

            End If
            '***************************************************************************************************************************************************
            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_LARGHEZZA") Then
                ' The section tests are separate If blocks, not one ElseIf chain, so each of them
                ' is evaluated on every edit. Because the DataField names of the sections do not
                ' overlap, at most one section is recalculated.
                If C1TrueDBGrid2.Columns("ESPROPRIARE_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("ESPROPRIARE_LARGHEZZA").Value.ToString() <> Nothing Then
                    ' Example: length 12.5 and width 8 give an expropriation area of 100.
                    C1TrueDBGrid2.Columns("ESPROPRIARE_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_LARGHEZZA").Value)
                End If
                If C1TrueDBGrid2.Columns("ESPROPRIARE_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    ' With the area of 100 above and a rate of 4 per square metre, the
                    ' compensation is 400.
                    C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITAEUROMQ").Value)
                    ' Continuing the example, a 25 percent surcharge adds (400 / 100) × 25 = 100,
                    ' so the total is 500.
                    C1TrueDBGrid2.Columns("ESPROPRIARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_INDENNITAEUROMQ") Then
                ' Both factors are parsed from the row as they stand. An area typed by hand here
                ' is multiplied as is, even if it differs from length × width.
                C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITAEUROMQ").Value)
                C1TrueDBGrid2.Columns("ESPROPRIARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_MAGGIORAZIONIPERC").Value))


            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "ESPROPRIARE_MAGGIORAZIONIPERC") Then
                ' A compensation typed by hand is kept here too. Only the total follows it.
                C1TrueDBGrid2.Columns("ESPROPRIARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("ESPROPRIARE_MAGGIORAZIONIPERC").Value))

            End If
            '*****************************************************************************************************************************************************
            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_LARGHEZZA") Then
                ' The first extra section repeats the same three-step chain on its own IND_EXTRA1
                ' columns.
                If C1TrueDBGrid2.Columns("IND_EXTRA1_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA1_LARGHEZZA").Value.ToString() <> Nothing Then
                    C1TrueDBGrid2.Columns("IND_EXTRA1_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_LARGHEZZA").Value)
                End If
                If C1TrueDBGrid2.Columns("IND_EXTRA1_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    ' Example: area 50 and rate 2.2 give a compensation of 110 (within Double
                    ' precision).
                    C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITAEUROMQ").Value)
                    ' The division by 100 is applied to the compensation before the
                    ' multiplication. With 110 and 20 percent this gives 1.1 × 20 = 22, for a
                    ' total of 132.
                    C1TrueDBGrid2.Columns("IND_EXTRA1_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_INDENNITAEUROMQ") Then
                C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITAEUROMQ").Value)
                ' Any value that cannot be parsed in the current culture, such as "12,5" where the
                ' separator is a point, makes Double.Parse throw. The handler then stops at this
                ' section.
                C1TrueDBGrid2.Columns("IND_EXTRA1_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_MAGGIORAZIONIPERC").Value))


            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA1_MAGGIORAZIONIPERC") Then
                ' The total is rebuilt from the compensation and the surcharge alone. Editing
                ' either one leaves the other as it is.
                C1TrueDBGrid2.Columns("IND_EXTRA1_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA1_MAGGIORAZIONIPERC").Value))

            End If
            '****************************************************************************************************************************************************

            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_LARGHEZZA") Then
                ' The second extra section runs the same three-step chain on the IND_EXTRA2
                ' columns.
                If C1TrueDBGrid2.Columns("IND_EXTRA2_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA2_LARGHEZZA").Value.ToString() <> Nothing Then
                    C1TrueDBGrid2.Columns("IND_EXTRA2_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_LARGHEZZA").Value)
                End If
                ' A blank rate skips both the compensation and the total, so the old values stay
                ' next to a new area.
                If C1TrueDBGrid2.Columns("IND_EXTRA2_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITAEUROMQ").Value)
                    C1TrueDBGrid2.Columns("IND_EXTRA2_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_INDENNITAEUROMQ") Then
                ' This line has to run before the total below, which reads the compensation
                ' written here.
                C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITAEUROMQ").Value)
                C1TrueDBGrid2.Columns("IND_EXTRA2_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_MAGGIORAZIONIPERC").Value))

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA2_MAGGIORAZIONIPERC") Then
                C1TrueDBGrid2.Columns("IND_EXTRA2_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA2_MAGGIORAZIONIPERC").Value))

            End If
            '****************************************************************************************************************************************************

            If (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_LUNGHEZZA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_LARGHEZZA") Then
                ' The third and last extra section runs the same chain on the IND_EXTRA3 columns.
                If C1TrueDBGrid2.Columns("IND_EXTRA3_LUNGHEZZA").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA3_LARGHEZZA").Value.ToString() <> Nothing Then
                    C1TrueDBGrid2.Columns("IND_EXTRA3_SUPERFICIE").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_LUNGHEZZA").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_LARGHEZZA").Value)
                End If
                If C1TrueDBGrid2.Columns("IND_EXTRA3_SUPERFICIE").Value.ToString() <> Nothing AndAlso C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITAEUROMQ").Value.ToString() <> Nothing Then
                    ' Example: area 10 and rate 15 give a compensation of 150. With a surcharge of
                    ' 0 the total is also 150.
                    C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITAEUROMQ").Value)
                    C1TrueDBGrid2.Columns("IND_EXTRA3_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_MAGGIORAZIONIPERC").Value))
                End If

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_SUPERFICIE") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_INDENNITAEUROMQ") Then
                C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITAEUROMQ").Value)
                C1TrueDBGrid2.Columns("IND_EXTRA3_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_MAGGIORAZIONIPERC").Value))

            ElseIf (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_INDENNITA") Or (C1TrueDBGrid2.Columns(C1TrueDBGrid2.Col).DataField.ToString() = "IND_EXTRA3_MAGGIORAZIONIPERC") Then
                ' This is the last section test. The save button is enabled after it even when no
                ' section matched the edited column.
                C1TrueDBGrid2.Columns("IND_EXTRA3_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) + ((Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_INDENNITA").Value) / 100) * Double.Parse(C1TrueDBGrid2.Columns("IND_EXTRA3_MAGGIORAZIONIPERC").Value))

            End If

            ' This line is reached only when every recalculation succeeded. A failed parse skips
            ' it, but the columns written before the failure keep their new values in the row.
            Me.SaveDBbutton.Enabled = True
        Catch ex As Exception
            ' The cursor is reset to the default here, as in the other handlers of this form, even
            ' though the Try block never changes it.
            Me.Cursor = Cursors.Default
            ' A new StackFrame created here reports this method, so the message names the form and
            ' this event handler after the exception text.
            Dim currentMethod As System.Reflection.MethodBase = New StackFrame().GetMethod()
            ' The text has the form: exception message, then a new line, then "(form name -
            ' C1TrueDBGrid2_BeforeColUpdate)". The form name is taken from Me.Name at run time.
            Dim tst_msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            ' MsgBox is modal, so the clipboard lines below run only after the user closes the
            ' message.
            MsgBox(tst_msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' The same text is put on the clipboard so it can be pasted elsewhere. It is never
            ' empty, because the form and method part is always appended.
            Clipboard.Clear()
            ' This replaces whatever the clipboard held before with the error text, the same way
            ' the other error handlers of this form do.
            Clipboard.SetText(tst_msg)
        End Try
    End Sub
End Class
