' Draws an approach chart for one runway and saves it as a 512-pixel-wide PNG.
' создание_карты_схемы_подхода measures each approach point and the last waypoints as offsets from
' waypoint wp-1. It fits those offsets to a pixel scale, draws the route lines and red markers,
' and labels each marker through Табличка_Подпись_точки. Before the call, the form must have set
' the coordinate data indexed by runway number, the waypoint arrays with index wp, the flags
' Второй_нужен, Третий_нужен and Расстояние_больше, Порядковый_номер_ППМ and Appfolder. The call
' also leaves Стартовый_Порядковый_номер_ППМ changed.
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every offset is taken against waypoint wp-1, so that waypoint is the chart origin. wp-2 is
    ''' always read and wp-3 is read when Расстояние_больше is set, so wp must be at least 2, or at
    ''' least 3 with that flag.
    ''' </summary>
    Sub создание_карты_схемы_подхода(ByVal порядковый_номер_полосы As Integer)
        'Первая проверка нужны ли точки
        'То есть вычисляется расстояние между первой и четвертой точкой
        Dim dX_4и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 4-1
        Dim dY_4и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 4-1
        ' dX is a longitude difference and dY a latitude difference, both after
        ' град_мин_сек_в_дес_дробь converts the stored waypoint values. The longitude difference
        ' is then passed with two latitudes through Поправка_на_широту and replaced by its result.
        dX_4и1 = долгота_4th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
        dX_4и1 = Поправка_на_широту(dX_4и1, широта_4th(порядковый_номер_полосы), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)))
        dY_4и1 = широта_4th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))

        'То есть вычисляется расстояние между третьей и четвертой точкой
        Dim dX_3и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 3-1
        Dim dY_3и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 3-1
        ' When the 3rd point is not needed, its offsets keep the Decimal default of zero. They
        ' then sit on the origin and cannot move the bounds below, which also start at zero.
        If Третий_нужен = True Then
            dX_3и1 = долгота_3th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
            dX_3и1 = Поправка_на_широту(dX_3и1, широта_3th(порядковый_номер_полосы), широта_4th(порядковый_номер_полосы))
            dY_3и1 = широта_3th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))
        End If
        Dim dX_2и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-2
        Dim dY_2и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-2
        If Второй_нужен = True Then
            dX_2и1 = долгота_2th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
            dX_2и1 = Поправка_на_широту(dX_2и1, широта_2th(порядковый_номер_полосы), широта_3th(порядковый_номер_полосы))
            dY_2и1 = широта_2th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))
        End If

        Dim dX_1и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-
        Dim dY_1и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-
        dX_1и1 = долгота_1th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
        dX_1и1 = Поправка_на_широту(dX_1и1, широта_1th(порядковый_номер_полосы), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)))
        dY_1и1 = широта_1th(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))

        Dim dX_TOD As Decimal '- расстояние, которое пролетает самолёт между точками, TOD-
        Dim dY_TOD As Decimal '- расстояние, которое пролетает самолёт между точками, TOD-
        dX_TOD = долгота_TOD(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
        dX_TOD = Поправка_на_широту(dX_TOD, широта_TOD(порядковый_номер_полосы), широта_1th(порядковый_номер_полосы))
        dY_TOD = широта_TOD(порядковый_номер_полосы) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))

        Dim X16 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-6
        Dim Y16 As Decimal '- расстояние, которое пролетает самолёт между точками, 1-6
        Dim dX_6и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 6-1
        Dim dY_6и1 As Decimal '- расстояние, которое пролетает самолёт между точками, 6-1
        Dim dX_6и2 As Decimal '- расстояние, которое пролетает самолёт между точками, 6-2
        Dim dY_6и2 As Decimal '- расстояние, которое пролетает самолёт между точками, 6-2
        ' The wp-3 offsets exist only when Расстояние_больше is set; otherwise they stay zero and
        ' are also skipped in the bounds and in the drawing.
        If Расстояние_больше = True Then
            dX_6и2 = град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 3)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
            dX_6и2 = Поправка_на_широту(dX_6и2, град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 3)), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)))
            dY_6и2 = град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 3)) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))
        End If

        ' The wp-2 offset is computed and drawn whatever the flags are.
        dX_6и1 = град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 2)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))
        dX_6и1 = Поправка_на_широту(dX_6и1, град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2)), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)))
        dY_6и1 = град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2)) - град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))

        ' The bounds start at zero, so the origin is always inside them. Xmin and ymin are
        ' therefore never positive and Xmax and ymax never negative, which the span sums below
        ' rely on.
        Dim Xmin As Double = 0 ' Минимальное значение по оси Х
        If dX_4и1 < Xmin Then Xmin = dX_4и1
        If dX_3и1 < Xmin Then Xmin = dX_3и1
        If dX_2и1 < Xmin Then Xmin = dX_2и1
        If dX_1и1 < Xmin Then Xmin = dX_1и1
        If dX_6и1 < Xmin Then Xmin = dX_6и1
        If dX_TOD < Xmin Then Xmin = dX_TOD
        If Расстояние_больше = True Then
            If dX_6и2 < Xmin Then Xmin = dX_6и2
        End If
        Dim ymin As Double = 0 ' Минимальное значение по оси У
        If dY_4и1 <= ymin Then ymin = dY_4и1
        If dY_3и1 <= ymin Then ymin = dY_3и1
        If dY_2и1 <= ymin Then ymin = dY_2и1
        If dY_1и1 <= ymin Then ymin = dY_1и1
        If dY_6и1 <= ymin Then ymin = dY_6и1
        If dY_TOD <= ymin Then ymin = dY_TOD

        If Расстояние_больше = True Then
            If dY_6и2 <= ymin Then ymin = dY_6и2
        End If
        Dim Xmax As Double = 0 ' Максимальное значение по оси Х
        If dX_4и1 >= Xmax Then Xmax = dX_4и1
        If dX_3и1 >= Xmax Then Xmax = dX_3и1
        If dX_2и1 >= Xmax Then Xmax = dX_2и1
        If dX_1и1 >= Xmax Then Xmax = dX_1и1
        If dX_6и1 >= Xmax Then Xmax = dX_6и1
        If dX_TOD >= Xmax Then Xmax = dX_TOD
        If Расстояние_больше = True Then
            If dX_6и2 >= Xmax Then Xmax = dX_6и2
        End If
        Dim ymax As Double = 0 ' Максимальное значение по оси У
        If dY_4и1 >= ymax Then ymax = dY_4и1
        If dY_3и1 >= ymax Then ymax = dY_3и1
        If dY_2и1 >= ymax Then ymax = dY_2и1
        If dY_1и1 >= ymax Then ymax = dY_1и1
        If dY_6и1 >= ymax Then ymax = dY_6и1
        If dY_TOD >= ymax Then ymax = dY_TOD

        If Расстояние_больше = True Then
            If dY_6и2 >= ymax Then ymax = dY_6и2
        End If

        ' Since Xmin <= 0 <= Xmax, adding the absolute values gives the full extent Xmax - Xmin.
        ' For example, Xmin -0.5 and Xmax 2 give a width span of 2.5.
        Dim SmallestWidthLengthMile As Double = Math.Abs(Xmax) + Math.Abs(Xmin)
        Dim SmallestHeightLengthMile As Decimal = Math.Abs(ymax) + Math.Abs(ymin)

        ' A span above 4 is replaced by a fixed value, 1 for width and 2 for height. The exact
        ' values 1 and 2 are tested again below to choose fixed origins.
        If SmallestWidthLengthMile > 4 Then SmallestWidthLengthMile = 1 ' Удаляем широту самой далёкой полосы чертится
        If SmallestHeightLengthMile > 4 Then SmallestHeightLengthMile = 2 ' Удаляем высоту самой далёкой полосы чертится
        Dim OneMile As Integer = 1
        Dim SmallestWidthLength As Integer = 100
        Dim smallestHeightLength As Integer = 0

        ' When the chart is wider than tall, 350 pixels cover the width span, rounded to an
        ' Integer: span 2.5 gives OneMile 140. Origin X is 100, or 400 when the points reach
        ' further left than right. Origin Y is ymax*OneMile+40, so the highest point lands 40
        ' pixels below the top; ymax 0.6 gives 124.
        If SmallestWidthLengthMile > SmallestHeightLengthMile Then
            OneMile = 350 / SmallestWidthLengthMile
            If Math.Abs(Xmin) > Math.Abs(Xmax) Then SmallestWidthLength = 400
            smallestHeightLength = ymax * OneMile + 40
        Else
            ' Otherwise a fixed 150 pixels per unit is used. Origin X is 256 when the width span
            ' is exactly 1, which includes the clamped case; else the span is centred in 550
            ' pixels, so span 0.8 gives (550-120)/2 = 215. A height span of exactly 2 fixes origin
            ' Y at 300.
            OneMile = 150
            If SmallestWidthLengthMile = 1 Then
                SmallestWidthLength = 256
            Else
                SmallestWidthLength = (550 - SmallestWidthLengthMile * OneMile) / 2
            End If
            If SmallestHeightLengthMile = 2 Then
                smallestHeightLength = 300
            Else
                smallestHeightLength = ymax * OneMile + 40
            End If
        End If

        ' Bitmap height is the height span in pixels plus 100, e.g. 1.2*150+100 = 280. Width is
        ' always 512 whatever the scale, and the border sits one pixel inside the right and bottom
        ' edges.
        Dim bm As New Bitmap(512, CInt((SmallestHeightLengthMile * OneMile) + 100)) ' Установка размера графики, на которой чертить будем
        Dim grr As Graphics = Graphics.FromImage(bm)
        grr.DrawRectangle(Pens.Black, 0, 0, 511, SmallestHeightLengthMile * OneMile + 99)

        ' Задание цветов линий
        Dim PencilBlue As New Pen(Color.Blue, 2)
        ' Despite its name this pen is light gray and one pixel wide. It marks the side segments,
        ' while the blue pen marks the route.
        Dim PencilPurple As New Pen(Color.LightGray, 1)

        'Пересчёт координат в пикселы, где 1 - левая верхняя точка на графике картинки
        'X14-X1
        dX_4и1 = SmallestWidthLength + (dX_4и1 * OneMile)
        'которое стает от предыдущей, просто координаты точек для чертежа создаются, например 1-4
        dY_4и1 = smallestHeightLength - (dY_4и1 * OneMile)
        'Y1-Y4
        If Третий_нужен = True Then
            ' Offsets are turned into pixels in place: x = origin X + dX*OneMile and y = origin Y
            ' - dY*OneMile, so a larger latitude is drawn higher. For example, origin (215,115)
            ' with dX 0.4 and dY -0.2 at 150 gives (275,145). Points whose flag is off keep zero
            ' offsets and are never drawn.
            dX_3и1 = SmallestWidthLength + (dX_3и1 * OneMile)
            dY_3и1 = smallestHeightLength - (dY_3и1 * OneMile)
        End If
        If Второй_нужен = True Then
            dX_2и1 = SmallestWidthLength + (dX_2и1 * OneMile)
            dY_2и1 = smallestHeightLength - (dY_2и1 * OneMile)
        End If
        dX_1и1 = SmallestWidthLength + (dX_1и1 * OneMile)
        dY_1и1 = smallestHeightLength - (dY_1и1 * OneMile)
        dX_TOD = SmallestWidthLength + (dX_TOD * OneMile)
        dY_TOD = smallestHeightLength - (dY_TOD * OneMile)
        If Расстояние_больше = True Then
            dX_6и2 = SmallestWidthLength + (dX_6и2 * OneMile)
            dY_6и2 = smallestHeightLength - (dY_6и2 * OneMile)
        End If
        dX_6и1 = SmallestWidthLength + (dX_6и1 * OneMile)
        dY_6и1 = smallestHeightLength - (dY_6и1 * OneMile)

        ' Waypoint wp-1 has zero offset, so its pixel position is the origin itself.
        X16 = SmallestWidthLength ' Собсно имеются в виду координаты самой далёкой точки, X6,Y6
        Y16 = smallestHeightLength

        ' Непосредственное рисование линий по координатам, которые сейчас перечилены в пикселы
        If Расстояние_больше = True Then grr.DrawLine(PencilBlue, dX_6и1, dY_6и1, dX_1и1, dY_1и1)

        ' Without the extra waypoint, gray lines join wp-1 to the 1st point and wp-2 to TOD, and
        ' the blue route runs from TOD to the 1st point. With it, blue runs from wp-2 to the 1st
        ' point and from TOD to wp-2, and gray joins wp-3 to TOD.
        If Расстояние_больше = False Then
            grr.DrawLine(PencilPurple, X16, Y16, dX_1и1, dY_1и1)
            grr.DrawLine(PencilPurple, dX_6и1, dY_6и1, dX_TOD, dY_TOD)
            grr.DrawLine(PencilBlue, dX_TOD, dY_TOD, dX_1и1, dY_1и1)
        End If

        ' The blue chain from the 1st to the 4th point passes through the 2nd and 3rd points when
        ' their flags are set. Three flag combinations are drawn: both points, only the 3rd point,
        ' or neither.
        If Второй_нужен = True And Третий_нужен = True Then
            grr.DrawLine(PencilBlue, dX_1и1, dY_1и1, dX_2и1, dY_2и1)
            grr.DrawLine(PencilBlue, dX_2и1, dY_2и1, dX_3и1, dY_3и1)
            grr.DrawLine(PencilBlue, dX_3и1, dY_3и1, dX_4и1, dY_4и1)
        End If
        If Второй_нужен = False And Третий_нужен = True Then
            grr.DrawLine(PencilBlue, dX_1и1, dY_1и1, dX_3и1, dY_3и1)
            grr.DrawLine(PencilBlue, dX_3и1, dY_3и1, dX_4и1, dY_4и1)
        End If
        If Второй_нужен = False And Третий_нужен = False Then
            grr.DrawLine(PencilBlue, dX_1и1, dY_1и1, dX_4и1, dY_4и1)
        End If
        If Расстояние_больше = True Then
            grr.DrawLine(PencilPurple, dX_6и2, dY_6и2, dX_TOD, dY_TOD)
            grr.DrawLine(PencilBlue, dX_TOD, dY_TOD, dX_6и1, dY_6и1)
        End If

        ' The 4th point is always joined back to the origin at wp-1.
        grr.DrawLine(PencilBlue, dX_4и1, dY_4и1, X16, Y16)

        Стартовый_Порядковый_номер_ППМ = Порядковый_номер_ППМ - 1
        ' The label counter starts one below Порядковый_номер_ППМ, or two below when the extra
        ' waypoint is drawn. It is a form field, so its final value outlives the call.
        If Расстояние_больше = True Then Стартовый_Порядковый_номер_ППМ = Порядковый_номер_ППМ - 2

        ' Each marker is an 8-pixel red disc centred on the point with a dark red rim and a
        ' 3-pixel white spot toward its upper left; the same three calls repeat for every point.
        grr.FillEllipse(Brushes.Red, dX_6и1 - 4, dY_6и1 - 4, 8, 8)
        grr.DrawEllipse(Pens.DarkRed, dX_6и1 - 4, dY_6и1 - 4, 8, 8)
        grr.FillEllipse(Brushes.White, dX_6и1 - 3, dY_6и1 - 3, 3, 3)
        ' The wp-2 label takes its number from Порядковый_номер_ППМ minus 1 or 2 by the flag, not
        ' from the counter, followed by the waypoint name.
        If Расстояние_больше = True Then
            Табличка_Подпись_точки(grr, Порядковый_номер_ППМ - 1 & "." & Waypoint(wp - 2), dX_6и1, dY_6и1)
        Else
            Табличка_Подпись_точки(grr, Порядковый_номер_ППМ - 2 & "." & Waypoint(wp - 2), dX_6и1, dY_6и1)
        End If

        grr.FillEllipse(Brushes.Red, dX_TOD - 4, dY_TOD - 4, 8, 8)
        grr.DrawEllipse(Pens.DarkRed, dX_TOD - 4, dY_TOD - 4, 8, 8)
        grr.FillEllipse(Brushes.White, dX_TOD - 3, dY_TOD - 3, 3, 3)

        Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ & ".TOD", dX_TOD, dY_TOD)
        Стартовый_Порядковый_номер_ППМ += 1
        ' The counter wraps from exactly 10 back to 1. For example, Порядковый_номер_ППМ 10
        ' without the extra waypoint gives the label 9.TOD, and the 1st point is then labelled 1.
        If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1
        ' The wp-3 label also uses Порядковый_номер_ППМ directly, minus 3, while still advancing
        ' the counter.
        If Расстояние_больше = True Then
            grr.FillEllipse(Brushes.Red, dX_6и2 - 4, dY_6и2 - 4, 8, 8)
            grr.DrawEllipse(Pens.DarkRed, dX_6и2 - 4, dY_6и2 - 4, 8, 8)
            grr.FillEllipse(Brushes.White, dX_6и2 - 3, dY_6и2 - 3, 3, 3)
            Табличка_Подпись_точки(grr, Порядковый_номер_ППМ - 3 & "." & Waypoint(wp - 3), dX_6и2, dY_6и2)
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1
        End If
        ' The 1st to 4th points are labelled with the bare counter value and no name.
        grr.FillEllipse(Brushes.Red, dX_1и1 - 4, dY_1и1 - 4, 8, 8)
        grr.DrawEllipse(Pens.DarkRed, dX_1и1 - 4, dY_1и1 - 4, 8, 8)
        grr.FillEllipse(Brushes.White, dX_1и1 - 3, dY_1и1 - 3, 3, 3)
        Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ, dX_1и1, dY_1и1)
        Стартовый_Порядковый_номер_ППМ += 1
        If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1
        If Второй_нужен = True Then
            grr.FillEllipse(Brushes.Red, dX_2и1 - 4, dY_2и1 - 4, 8, 8)
            grr.DrawEllipse(Pens.DarkRed, dX_2и1 - 4, dY_2и1 - 4, 8, 8)
            grr.FillEllipse(Brushes.White, dX_2и1 - 3, dY_2и1 - 3, 3, 3)
            Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ, dX_2и1, dY_2и1)
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1
        End If
        If Третий_нужен = True Then
            grr.FillEllipse(Brushes.Red, dX_3и1 - 4, dY_3и1 - 4, 8, 8)
            grr.DrawEllipse(Pens.DarkRed, dX_3и1 - 4, dY_3и1 - 4, 8, 8)
            grr.FillEllipse(Brushes.White, dX_3и1 - 3, dY_3и1 - 3, 3, 3)

            Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ, dX_3и1, dY_3и1)
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1
        End If

        grr.FillEllipse(Brushes.Red, dX_4и1 - 4, dY_4и1 - 4, 8, 8)
        grr.DrawEllipse(Pens.DarkRed, dX_4и1 - 4, dY_4и1 - 4, 8, 8)
        grr.FillEllipse(Brushes.White, dX_4и1 - 3, dY_4и1 - 3, 3, 3)

        Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ, dX_4и1, dY_4и1)
        Стартовый_Порядковый_номер_ППМ += 1
        If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1

        ' The origin marker comes last and is labelled with the counter and the name of waypoint
        ' wp-1.
        grr.FillEllipse(Brushes.Red, X16 - 4, Y16 - 4, 8, 8)
        grr.DrawEllipse(Pens.DarkRed, X16 - 4, Y16 - 4, 8, 8)
        grr.FillEllipse(Brushes.White, X16 - 3, Y16 - 3, 3, 3)

        Табличка_Подпись_точки(grr, Стартовый_Порядковый_номер_ППМ & "." & Waypoint(wp - 1), X16, Y16)

        ' The file is named by the runway number under Appfolder. Pens, graphics and bitmap are
        ' disposed after the save.
        bm.Save(Appfolder & "\" & порядковый_номер_полосы & ".png")
        PencilBlue.Dispose()
        PencilPurple.Dispose()
        grr.Dispose()
        bm.Dispose()
    End Sub


    ''' <summary>
    ''' Draws a box centred above (X,Y) holding "Номер.Название". The width counts only the trimmed
    ''' name at 9 pixels a character, plus a fixed 18 for the number and dot and 4 of padding; name
    ''' ABCDE gives 45+22 = 67. The gradient is laid out on a fixed rectangle, not on the box, so
    ''' its yellow-to-white bands follow that rectangle's 20-pixel height wherever the box lands.
    ''' The half width is assigned to an Integer, so a .5 value rounds to even: 33.5 becomes 34. The
    ''' box top is 25 pixels above the point and the box is 15 high, leaving a 10-pixel gap above
    ''' the marker.
    ''' </summary>
    Sub Табличка_Подпись_точки_план_полета(Гр As Graphics, Номер As String, Название As String, X As Decimal, Y As Decimal) 'Рисуем табличку с подписями точек
        Dim rect2 As New Rectangle(90, 45, 50, 20)
        Dim BGrad As New LinearGradientBrush(rect2, Color.LightYellow, Color.White, 90)
        Dim font As New Font("Courier", 9, FontStyle.Regular)
        Dim Ширина_таблички As Integer = Len(Trim(Название)) * 9 + 18 + 4
        Dim Ширина_таблички2 As Integer = Ширина_таблички / 2
        Dim высота_таблички As Integer = 25
        X = X - Ширина_таблички2
        Y = Y - высота_таблички

        Гр.FillRectangle(BGrad, X, Y, Ширина_таблички, 15)
        Гр.DrawRectangle(Pens.Brown, X, Y, Ширина_таблички, 15)
        Гр.DrawString(Номер & "." & Название, font, Brushes.Black, X + 2, Y)
        font.Dispose()
        BGrad.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the same box for ready-made text. The width is the trimmed length times 9 plus 4, so
    ''' "9.TOD" gives 49, centred on X and raised 25 pixels above Y.
    ''' </summary>
    Sub Табличка_Подпись_точки(Гр As Graphics, Название As String, X As Decimal, Y As Decimal) 'Рисуем табличку с подписями точек
        Dim rect2 As New Rectangle(90, 45, 50, 20)
        Dim BGrad As New LinearGradientBrush(rect2, Color.LightYellow, Color.White, 90)
        Dim font As New Font("Courier", 9, FontStyle.Regular)
        Dim Ширина_таблички As Integer = Len(Trim(Название)) * 9 + 4
        ' A half width of 24.5 rounds to 24 on the Integer assignment.
        Dim Ширина_таблички2 As Integer = Ширина_таблички / 2
        Dim высота_таблички As Integer = 25
        X = X - Ширина_таблички2
        Y = Y - высота_таблички

        Гр.FillRectangle(BGrad, X, Y, Ширина_таблички, 15)
        Гр.DrawRectangle(Pens.Brown, X, Y, Ширина_таблички, 15)
        Гр.DrawString(Название, font, Brushes.Black, X + 2, Y)
        ' The font and brush are created for each call and disposed here; the caller's Graphics
        ' stays open.
        font.Dispose()
        BGrad.Dispose()
    End Sub

End Class
