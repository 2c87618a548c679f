''' <summary>
''' Holds the display labels for a chart in Persian, Arabic-style or English, plus the retrograde
''' marker, and copies planet labels onto a chart. One of SetPersian, SetArabic or SetEnglish must
''' run first, since each replaces the shared arrays and fills Nakshatras at the same indices. Other
''' code can then read labels by index, and setchart can rename a native's bodies. Because the three
''' methods use the same order, an index means the same item whichever language is loaded.
''' </summary>
Public Class names
    Public retrosign As Object

    ''' <summary>
    ''' Each Set method replaces this array with a 21-entry array, so valid indices are 0 to 20
    ''' whatever size is declared here.
    ''' </summary>
    Public Ayanamsa(21) As Object
    Public Planets As Object()
    Public Houses As Object()
    Public Signs As Object()
    Public Signs_Short As Object()
    Public Signs_Glyph As Object()
    Public Planet_Glyph As Object()

    ''' <summary>
    ''' Declared with 28 slots, but only indices 0 to 26 are filled, so slot 27 stays Nothing after
    ''' any Set method.
    ''' </summary>
    Public Nakshatras(27)

    Sub SetPersian()
        ' The order fixes the meaning of each index: 0 is the Ascendant, 1 to 9 are the Sun
        ' through the nodes, and 10 to 12 are the outer planets. setchart relies on this order.
        Planets = New Object() {"جانان", "خورشید", "ماه", "بهرام", "تیر", "هرمز", "ناهید", "کیوان", "گره ش", "گره ج", "اورانوس", "نپتون", "پلوتو"}
        Ayanamsa = New Object() {"فاگن - بردلی", "لاهیری", "دلوسه", "رامان", "اوشاشاشی", "کریشنامورتی", "جوال کهول", "یوکتشوار", "بهاسین", "بابلی 1", "بابلی 2", "بابلی 3", "بابلی 4", "بابلی 5", " الدبران 15 ثور", "هیپارکوس", "ساسانی", "مرکز کهکشان 0 قوس", "J2000", "J1900", "B1950"}
        ' Thirteen entries, with Pisces at both 0 and 12, so Aries sits at index 1. A sign number
        ' from 1 to 12 can be used directly, and 0 wraps round to Pisces.
        Signs = New Object() {"ماهی", "قوچ", "گاو", "دوپیکر", "خرچنگ", "شیر", "خوشه", "ترازو", "کژدم", "کمان", "بز", "آبریزان", "دوماهی"}
        Houses = New Object() {"پلاسیدوس", "کخ", "فرفریوس", "رجیومونتانوس", "کامپانوس", "مساوی", "مساوی میان خانه", "زاویه افق", "چرخش محوری", "عزیزالدین قبیصی", "مورین", "شریپاتی"}

        Nakshatras(0) = "آشوینی"
        Nakshatras(1) = "بارانی"
        Nakshatras(2) = "کریتیکا"
        Nakshatras(3) = "روهینی"
        Nakshatras(4) = "مریگاشیرا"
        Nakshatras(5) = "آردرا"
        Nakshatras(6) = "پونارواسو"
        Nakshatras(7) = "پوشیا"
        Nakshatras(8) = "آشلشا"
        Nakshatras(9) = "ماگها"
        Nakshatras(10) = "پ.پالگونی"
        Nakshatras(11) = "ا.پالگونی"
        Nakshatras(12) = "هاستا"
        Nakshatras(13) = "چیترا"
        Nakshatras(14) = "سواتی"
        Nakshatras(15) = "ویشاکها"
        Nakshatras(16) = "آنورادا"
        Nakshatras(17) = "جیشتا"
        Nakshatras(18) = "مولا"
        Nakshatras(19) = "پ.آشادها"
        Nakshatras(20) = "ا.آشادها"
        Nakshatras(21) = "شراوانا"
        Nakshatras(22) = "دهانیشتا"
        Nakshatras(23) = "شاتابیشاک"
        Nakshatras(24) = "پ.بهادراپادا"
        Nakshatras(25) = "ا.بهادراپادا"
        Nakshatras(26) = "رواتی"

        ' This text is appended or shown for retrograde bodies, and each language sets its own
        ' form.
        retrosign = " پ"
    End Sub

    Sub SetArabic()
        Planets = New Object() {"طالع", "شمس", "قمر", "مریخ", "عطارد", "مشتری", "زهره", "زحل", "راس", "ذنب", "اورانوس", "نبتون", "بلوتو"}
        Ayanamsa = New Object() {"فاگن - بردلی", "لاهیری", "دلوسه", "رامان", "اوشاشاشی", "کریشنامورتی", "جوال کهول", "یوکتشوار", "بهاسین", "بابلی 1", "بابلی 2", "بابلی 3", "بابلی 4", "بابلی 5", " الدبران 15 ثور", "هیپارکوس", "ساسانی", "مرکز کهکشان 0 قوس", "J2000", "J1900", "B1950"}
        Signs = New Object() {"حوت", "حمل", "ثور", "جوزا", "سرطان", "اسد", "سنبله", "میزان", "عقرب", "قوس", "جدی", "دلو", "حوت"}
        Houses = New Object() {"پلاسیدوس", "کخ", "فرفریوس", "رجیومونتانوس", "کامپانوس", "مساوی", "مساوی میان خانه", "زاویه افق", "چرخش محوری", "عزیزالدین قبیصی", "مورین", "شریپاتی"}

        Nakshatras(0) = "آشوینی"
        Nakshatras(1) = "بارانی"
        Nakshatras(2) = "کریتیکا"
        Nakshatras(3) = "روهینی"
        Nakshatras(4) = "مریگاشیرا"
        Nakshatras(5) = "آردرا"
        Nakshatras(6) = "پونارواسو"
        Nakshatras(7) = "پوشیا"
        Nakshatras(8) = "آشلشا"
        Nakshatras(9) = "ماگها"
        Nakshatras(10) = "پ.پالگونی"
        Nakshatras(11) = "ا.پالگونی"
        Nakshatras(12) = "هاستا"
        Nakshatras(13) = "چیترا"
        Nakshatras(14) = "سواتی"
        Nakshatras(15) = "ویشاکها"
        Nakshatras(16) = "آنورادا"
        Nakshatras(17) = "جیشتا"
        Nakshatras(18) = "مولا"
        Nakshatras(19) = "پ.آشادها"
        Nakshatras(20) = "ا.آشادها"
        Nakshatras(21) = "شراوانا"
        Nakshatras(22) = "دهانیشتا"
        Nakshatras(23) = "شاتابیشاک"
        Nakshatras(24) = "پ.بهادراپادا"
        Nakshatras(25) = "ا.بهادراپادا"
        Nakshatras(26) = "رواتی"

        ' This marker differs from the Persian one, while the other arrays mostly share their
        ' wording.
        retrosign = " ر"
    End Sub

    Sub SetEnglish()
        Planets = New Object() {"As", "Su", "Mo", "Ma", "Me", "Ju", "Ve", "Sa", "Ra", "Ke", "Ur", "Ne", "Pl"}
        Ayanamsa = New Object() {"Fagan-Bradly", "Lahiri", "Deluce", "Raman", "Usha-Shashi", "Krishnamurti", "Djwhal Khul", "Yukteshwar", "Bhasin", "Babylon1", "Babylon2", "Babylon3", "Babylon4", "Babylon5", "Aldebaran 15 Tau", "Hyparcus", "Sassanian", "Galaxy Center 0 Sag", "J2000", "J1900", "B1950"}
        Signs = New Object() {"Pis", "Ari", "Tau", "Gem", "Can", "Leo", "Vir", "Li", "Sco", "Sag", "Cap", "Aqu", "Pis"}
        Houses = New Object() {"Placidus", "Koch", "Porphyrius", "Regiomontanus", "Campanus", "Equal", "Vedic", "Horizon", "Axial Rotation", "Alchabitus", "Morinus", "Shripati"}

        Nakshatras(0) = "Ashwini"
        Nakshatras(1) = "Bharani"
        Nakshatras(2) = "Kritika"
        Nakshatras(3) = "Rohini"
        Nakshatras(4) = "Mrigashira"
        Nakshatras(5) = "Aridra"
        Nakshatras(6) = "Punarvasu"
        Nakshatras(7) = "Pushya"
        Nakshatras(8) = "Ashlesha"
        Nakshatras(9) = "Magha"
        Nakshatras(10) = "P.Phalguni"
        Nakshatras(11) = "U.Phalguni"
        Nakshatras(12) = "Hasta"
        Nakshatras(13) = "Chitra"
        Nakshatras(14) = "Swati"
        Nakshatras(15) = "Vishakha"
        Nakshatras(16) = "Anuradha"
        Nakshatras(17) = "Jyehsta"
        Nakshatras(18) = "Moola"
        Nakshatras(19) = "P.Ashadha"
        Nakshatras(20) = "U.Ashadha"
        Nakshatras(21) = "Shravana"
        Nakshatras(22) = "Dhanshita"
        Nakshatras(23) = "Shatabishak"
        Nakshatras(24) = "P.Bhadra"
        Nakshatras(25) = "U.Bhadra"
        Nakshatras(26) = "Revati"

        retrosign = "R"
    End Sub

    ''' <summary>
    ''' Throws if no Set method has run first, because Planets is still Nothing then. It changes the
    ''' Name of each body on the chart it is passed and returns that same object, typed as Object
    ''' because no return type is declared.
    ''' </summary>
    Public Function setchart(ByVal chart As native)
        ' Index 0 goes to the Ascendant and the rest follow the Planets order, so all thirteen
        ' label slots are used.
        chart.Ascendant.Name = Planets(0)
        chart.Sun.Name = Planets(1)
        chart.moon.Name = Planets(2)
        chart.mars.Name = Planets(3)
        chart.mercury.Name = Planets(4)
        chart.jupiter.Name = Planets(5)
        chart.venus.Name = Planets(6)
        chart.saturn.Name = Planets(7)
        chart.rahu.Name = Planets(8)
        chart.ketu.Name = Planets(9)
        chart.uranus.Name = Planets(10)
        chart.neptune.Name = Planets(11)
        chart.pluto.Name = Planets(12)

        Return chart
    End Function

End Class
