''' <summary>
''' Shows one fill-in-the-gap question, chosen at random from fifty built-in items, and records
''' whether the user picked the right completion. Load fills the Questions array and then calls
''' MakeNewQuestion, which stores the chosen index in m_curQuestion, shuffles the correct answer in
''' with the three wrong ones and puts them on the four buttons. A click on any of those buttons
''' compares that button's text with the stored correct answer, sets m_RightAnswer and closes the
''' form. A caller therefore reads RightAnswer only after the form has closed, and each form
''' instance asks exactly one question.
''' </summary>
Public Class frmQuestion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    'Questions
    Private Const totalQuestionNumber As Integer = 50
    ''' <summary>
    ''' Index into Questions of the item on screen. MakeNewQuestion sets it and ButtonClick reads it
    ''' back, so it must not change between the two or the click would be checked against another
    ''' item's answer.
    ''' </summary>
    Private m_curQuestion As Integer

    ''' <summary>
    ''' Starts False and only ButtonClick sets it, so a form closed without pressing an answer
    ''' button reports a wrong answer through RightAnswer.
    ''' </summary>
    Private m_RightAnswer As Boolean = False

    'Структура выопросов/ответов
    Private Structure aQuestion
        ''' <summary>
        ''' One item: theQuestion is the phrase with its gap shown as "...", theAnswer is the
        ''' correct completion, and Answer1 to Answer3 are the wrong ones. The form tells them apart
        ''' only by comparing text with theAnswer.
        ''' </summary>
        Dim theQuestion As String
        Dim theAnswer As String
        Dim Answer1 As String
        Dim Answer2 As String
        Dim Answer3 As String
    End Structure

    'Массив всех существующих вопросов/ответов

    Private Questions(totalQuestionNumber - 1) As aQuestion

    ''' <summary>
    ''' Picks a random item and lays out its four choices. The correct answer is put in the last
    ''' slot and then moved by the shuffle, so its button changes from one form to the next. It runs
    ''' after Load has filled every slot of Questions.
    ''' </summary>
    Private Sub MakeNewQuestion()
        ' An upper bound of 3 gives four slots, 0 to 3, one for each answer button.
        Dim theAnswers(3) As String
        ' A fresh Random seeded from Environment.TickCount is made on every call, so two calls
        ' within the same tick would draw the same sequence and pick the same item. Here it runs
        ' once per Load.
        Dim myRand As New Random(Environment.TickCount)
        Dim swapWith As Integer
        Dim temp As String

        ' Next(Questions.Length) returns 0 to 49, which is every valid index, because the array is
        ' declared with totalQuestionNumber - 1 as its upper bound.
        m_curQuestion = myRand.Next(Questions.Length)

        'Make a list of possible answers
        theAnswers(0) = Questions(m_curQuestion).Answer1
        theAnswers(1) = Questions(m_curQuestion).Answer2
        theAnswers(2) = Questions(m_curQuestion).Answer3
        ' Before the shuffle the correct answer always sits in slot 3. Without the shuffle it
        ' would always land on cmdAnswer4.
        theAnswers(3) = Questions(m_curQuestion).theAnswer

        'Shuffle up the answers
        For x As Integer = 0 To theAnswers.Length - 1
            ' Swaps each slot with itself or a later slot, so every order is equally likely.
            swapWith = myRand.Next(x, theAnswers.Length)

            ' Example: at x = 0 with swapWith = 2, slot 0 takes the old slot 2 and slot 2 takes
            ' the old slot 0. At x = 3, Next(3, 4) can only return 3, so the last pass swaps a
            ' slot with itself and changes nothing.
            temp = theAnswers(x)
            theAnswers(x) = theAnswers(swapWith)
            theAnswers(swapWith) = temp
        Next

        'Update the controls
        lblQuestion.Text = Questions(m_curQuestion).theQuestion
        ' Slots map in order to buttons 1 to 4. The button text is the only record of which choice
        ' sits where, and ButtonClick reads it back from there.
        cmdAnswer1.Text = theAnswers(0)
        cmdAnswer2.Text = theAnswers(1)
        cmdAnswer3.Text = theAnswers(2)
        cmdAnswer4.Text = theAnswers(3)
    End Sub

    ''' <summary>
    ''' Fills all fifty slots, indices 0 to 49, before any question is asked. An item added at index
    ''' 50 or above needs totalQuestionNumber raised as well, or the assignment goes past the
    ''' array's upper bound and throws.
    ''' </summary>
    Private Sub frmQuestion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Questions(0).theQuestion = "Сделал дело, гуляй ..."
        Questions(0).theAnswer = "смело"
        Questions(0).Answer1 = "отсюда"
        Questions(0).Answer2 = "Вася"
        Questions(0).Answer3 = "душа"
        Questions(1).theQuestion = "Место встречи изменить ..."
        Questions(1).theAnswer = "нельзя"
        Questions(1).Answer1 = "можно"
        Questions(1).Answer2 = "не желательно"
        Questions(1).Answer3 = "трудно"
        Questions(2).theQuestion = "Чего хочет ... того хочет Бог."
        Questions(2).theAnswer = "женщина"
        Questions(2).Answer1 = "мужчина"
        Questions(2).Answer2 = "Бог"
        Questions(2).Answer3 = "босс"
        Questions(3).theQuestion = "Любишь кататься, люби и ..."
        Questions(3).theAnswer = "саночки возить"
        Questions(3).Answer1 = "катайся"
        Questions(3).Answer2 = "молчи"
        Questions(3).Answer3 = "в гипсе лежать"
        Questions(4).theQuestion = "Я не волшебник, я просто ..."
        Questions(4).theAnswer = "учусь"
        Questions(4).Answer1 = "лечусь"
        Questions(4).Answer2 = "тащусь"
        Questions(4).Answer3 = "щелкунчик"
        Questions(5).theQuestion = "В нашем доме появился ... сосед."
        Questions(5).theAnswer = "замечательный"
        Questions(5).Answer1 = "занимательный"
        Questions(5).Answer2 = "подозрительный"
        Questions(5).Answer3 = "увлекательный"
        Questions(6).theQuestion = "Не все коту ..."
        Questions(6).theAnswer = "Масленица"
        Questions(6).Answer1 = "Новый Год"
        Questions(6).Answer2 = "Пасха"
        Questions(6).Answer3 = "День Конституции"
        Questions(7).theQuestion = "Операция ... и другие приключения Шурика"
        Questions(7).theAnswer = "Ы"
        Questions(7).Answer1 = "Щ"
        Questions(7).Answer2 = "Ъ"
        Questions(7).Answer3 = "Й"
        Questions(8).theQuestion = "Пилите, Шура, они ..."
        Questions(8).theAnswer = "золотые"
        Questions(8).Answer1 = "серебрянные"
        Questions(8).Answer2 = "бронзовые"
        Questions(8).Answer3 = "деревянные"
        Questions(9).theQuestion = "Не пей, Иванушка, ... станешь!"
        Questions(9).theAnswer = "козленочком"
        Questions(9).Answer1 = "осленочком"
        Questions(9).Answer2 = "жирафиком"
        Questions(9).Answer3 = "опоссумом"
        Questions(10).theQuestion = "Не уверен, ..."
        Questions(10).theAnswer = "не обгоняй"
        Questions(10).Answer1 = "не тормози"
        Questions(10).Answer2 = "не начинай"
        Questions(10).Answer3 = "убедись"
        Questions(11).theQuestion = "Тише едешь, ..."
        Questions(11).theAnswer = "дальше будешь"
        Questions(11).Answer1 = "не доедешь"
        Questions(11).Answer2 = "дольше едешь"
        Questions(11).Answer3 = "меньше должен"
        Questions(12).theQuestion = "Не зная броду, не суйся ..."
        Questions(12).theAnswer = "в воду"
        Questions(12).Answer1 = "в прорубь"
        Questions(12).Answer2 = "и точка"
        Questions(12).Answer3 = "никуда"
        Questions(13).theQuestion = "Коней на переправе ..."
        Questions(13).theAnswer = "не меняют"
        Questions(13).Answer1 = "пристреливают"
        Questions(13).Answer2 = "моют"
        Questions(13).Answer3 = "не хватает"
        Questions(14).theQuestion = "Бабу с возу, кобыле ..."
        Questions(14).theAnswer = "легче"
        Questions(14).Answer1 = "деньги"
        Questions(14).Answer2 = "трудней"
        Questions(14).Answer3 = "смешно"
        Questions(15).theQuestion = "Семнадцать мгновений ..."
        Questions(15).theAnswer = "весны"
        Questions(15).Answer1 = "лета"
        Questions(15).Answer2 = "осени"
        Questions(15).Answer3 = "зимы"
        Questions(16).theQuestion = "А вас, Штирлиц, я попрошу ..."
        Questions(16).theAnswer = "остаться"
        Questions(16).Answer1 = "взаймы"
        Questions(16).Answer2 = "отсюда"
        Questions(16).Answer3 = "два раза"
        Questions(17).theQuestion = "Утром деньги, вечером ..."
        Questions(17).theAnswer = "стулья"
        Questions(17).Answer1 = "спать"
        Questions(17).Answer2 = "темно"
        Questions(17).Answer3 = "сдача"
        Questions(18).theQuestion = "Не можешь - научим, не хочешь ..."
        Questions(18).theAnswer = "заставим"
        Questions(18).Answer1 = "ну и не надо"
        Questions(18).Answer2 = "как хочешь"
        Questions(18).Answer3 = "не научим"
        Questions(19).theQuestion = "Жизнь прожить, не ..."
        Questions(19).theAnswer = "поле перейти"
        Questions(19).Answer1 = "реку переплыть"
        Questions(19).Answer2 = "раз плюнуть"
        Questions(19).Answer3 = "мелочь по карманам тырить"
        Questions(20).theQuestion = "Счастливые часов ..."
        Questions(20).theAnswer = "не наблюдают"
        Questions(20).Answer1 = "не имеют"
        Questions(20).Answer2 = "не считают"
        Questions(20).Answer3 = "не знают"
        Questions(21).theQuestion = "Хочешь жить, умей ..."
        Questions(21).theAnswer = "вертеться"
        Questions(21).Answer1 = "крутиться"
        Questions(21).Answer2 = "родиться"
        Questions(21).Answer3 = "молиться"
        Questions(22).theQuestion = "Кто не рискует, тот не пьет ..."
        Questions(22).theAnswer = "шампанского"
        Questions(22).Answer1 = "пива"
        Questions(22).Answer2 = "совсем"
        Questions(22).Answer3 = "без закуски"
        Questions(23).theQuestion = "Кто не работает, тот ..."
        Questions(23).theAnswer = "не ест"
        Questions(23).Answer1 = "не пьет"
        Questions(23).Answer2 = "лентяй"
        Questions(23).Answer3 = "отдыхает"
        Questions(24).theQuestion = "Конец делу ..."
        Questions(24).theAnswer = "венец"
        Questions(24).Answer1 = "абзац"
        Questions(24).Answer2 = "песец"
        Questions(24).Answer3 = "потехе час"
        Questions(25).theQuestion = "Береги честь ..."
        Questions(25).theAnswer = "с молоду"
        Questions(25).Answer1 = "спозоранку"
        Questions(25).Answer2 = "пока есть"
        Questions(25).Answer3 = "по пьянке"
        Questions(26).theQuestion = "Каравай, каравай, кого хочешь ..."
        Questions(26).theAnswer = "выбирай"
        Questions(26).Answer1 = "голосуй"
        Questions(26).Answer2 = "того получишь"
        Questions(26).Answer3 = "имей"
        Questions(27).theQuestion = "Отвари потихоньку ..."
        Questions(27).theAnswer = "калитку"
        Questions(27).Answer1 = "сосиску"
        Questions(27).Answer2 = "макароны"
        Questions(27).Answer3 = "дверцу"
        Questions(28).theQuestion = "Взялся за куш, не говори, что ..."
        Questions(28).theAnswer = "не дюж"
        Questions(28).Answer1 = "рожа крива"
        Questions(28).Answer2 = "куш велик"
        Questions(28).Answer3 = "нибудь"
        Questions(29).theQuestion = "Если долго мучиться, что-нибудь ..."
        Questions(29).theAnswer = "получится"
        Questions(29).Answer1 = "сломается"
        Questions(29).Answer2 = "родится"
        Questions(29).Answer3 = "произойдет"
        Questions(30).theQuestion = "Нам бы день простоять, да ночь ..."
        Questions(30).theAnswer = "продержаться"
        Questions(30).Answer1 = "переждать"
        Questions(30).Answer2 = "переспать"
        Questions(30).Answer3 = "оттянуться"
        Questions(31).theQuestion = "Кто старое помянет, тому ..."
        Questions(31).theAnswer = "глаз вон"
        Questions(31).Answer1 = "переломать ноги"
        Questions(31).Answer2 = "медаль за память"
        Questions(31).Answer3 = "нечего терять"
        Questions(32).theQuestion = "Пора-пора-порадуемся на своем ..."
        Questions(32).theAnswer = "веку"
        Questions(32).Answer1 = "боку"
        Questions(32).Answer2 = "горшке"
        Questions(32).Answer3 = "посту"
        Questions(33).theQuestion = "Наперед батьки в ... не лезь."
        Questions(33).theAnswer = "пекло"
        Questions(33).Answer1 = "Думу"
        Questions(33).Answer2 = "розетку"
        Questions(33).Answer3 = "долги"
        Questions(34).theQuestion = "Муж да жена, ..."
        Questions(34).theAnswer = "одна Сатана"
        Questions(34).Answer1 = "две Сатаны"
        Questions(34).Answer2 = "одно и тоже"
        Questions(34).Answer3 = "ячейка общества"
        Questions(35).theQuestion = "Крошка сын к ... пришел."
        Questions(35).theAnswer = "отцу"
        Questions(35).Answer1 = "выводу"
        Questions(35).Answer2 = "отчаянию"
        Questions(35).Answer3 = "нирване"
        Questions(36).theQuestion = "Умный в гору не пойдет, умный гору ..."
        Questions(36).theAnswer = "обойдет"
        Questions(36).Answer1 = "спишет"
        Questions(36).Answer2 = "не найдет"
        Questions(36).Answer3 = "возведет"
        Questions(37).theQuestion = "Трое в лодке, не считая ..."
        Questions(37).theAnswer = "собаки"
        Questions(37).Answer1 = "самой лодки"
        Questions(37).Answer2 = "контрабанды"
        Questions(37).Answer3 = "весел"
        Questions(38).theQuestion = "Каков поп, таков и ..."
        Questions(38).theAnswer = "приход"
        Questions(38).Answer1 = "прикуп"
        Questions(38).Answer2 = "прикол"
        Questions(38).Answer3 = "доход"
        Questions(39).theQuestion = "Тимур и его ..."
        Questions(39).theAnswer = "команда"
        Questions(39).Answer1 = "банда"
        Questions(39).Answer2 = "Гайдары"
        Questions(39).Answer3 = "второе Я"
        Questions(40).theQuestion = "Нам нечего терять, кроме своих ..."
        Questions(40).theAnswer = "цепей"
        Questions(40).Answer1 = "идей"
        Questions(40).Answer2 = "браслетов"
        Questions(40).Answer3 = "двоих"
        Questions(41).theQuestion = "Через тернии к ..."
        Questions(41).theAnswer = "звездам"
        Questions(41).Answer1 = "черту"
        Questions(41).Answer2 = "слезам"
        Questions(41).Answer3 = "светлому будущему"
        Questions(42).theQuestion = "Не слышны в саду даже ..."
        Questions(42).theAnswer = "шорохи"
        Questions(42).Answer1 = "выстрелы"
        Questions(42).Answer2 = "выкрики"
        Questions(42).Answer3 = "шепоты"
        Questions(43).theQuestion = "Ленин жил. Ленин жив. Ленин ..."
        Questions(43).theAnswer = "будет жить"
        Questions(43).Answer1 = "умирает последним"
        Questions(43).Answer2 = "Дункан МакКлауд"
        Questions(43).Answer3 = "не умрет"
        Questions(44).theQuestion = "На чужой роток не накинешь ..."
        Questions(44).theAnswer = "платок"
        Questions(44).Answer1 = "аркан"
        Questions(44).Answer2 = "намордник"
        Questions(44).Answer3 = "кляп"
        Questions(45).theQuestion = "В лесу ... елочка."
        Questions(45).theAnswer = "родилась"
        Questions(45).Answer1 = "женилась"
        Questions(45).Answer2 = "крестилась"
        Questions(45).Answer3 = "удавилась"
        Questions(46).theQuestion = "Здраствуй, Дедушка Мороз, борода ..."
        Questions(46).theAnswer = "из ваты"
        Questions(46).Answer1 = "до пола"
        Questions(46).Answer2 = "с ушами"
        Questions(46).Answer3 = "твоя грешная"
        Questions(47).theQuestion = "Зимой и летом одним ..."
        Questions(47).theAnswer = "цветом"
        Questions(47).Answer1 = "меньше"
        Questions(47).Answer2 = "словом"
        Questions(47).Answer3 = "чертом"
        Questions(48).theQuestion = "Своя рубашка ближе к ..."
        Questions(48).theAnswer = "телу"
        Questions(48).Answer1 = "делу"
        Questions(48).Answer2 = "истине"
        Questions(48).Answer3 = "шее"
        Questions(49).theQuestion = "Копейка ... бережет."
        Questions(49).theAnswer = "рубль"
        Questions(49).Answer1 = "доллар"
        Questions(49).Answer2 = "евро"
        Questions(49).Answer3 = "силы"
        ' Called last, once every item is set, so the random pick can land on any of the fifty and
        ' never on an empty slot.
        MakeNewQuestion()
    End Sub

    ''' <summary>
    ''' Result of the question: True only when the clicked button's text equalled the item's
    ''' theAnswer, and False otherwise or if no button was pressed. Read it after the form has
    ''' closed.
    ''' </summary>
    Public ReadOnly Property RightAnswer() As Boolean
        Get
            Return m_RightAnswer
        End Get
    End Property

    ''' <summary>
    ''' One handler serves all four answer buttons, so sender is always one of them and the cast to
    ''' Button holds.
    ''' </summary>
    Private Sub ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnswer1.Click, cmdAnswer4.Click, cmdAnswer3.Click, cmdAnswer2.Click
        ' Matching is by text, not by which button was pressed. A wrong choice whose text equalled
        ' theAnswer would therefore also count as right.
        If CType(sender, Button).Text = Questions(m_curQuestion).theAnswer Then
            m_RightAnswer = True
        Else
            m_RightAnswer = False
        End If

        ' Closing here ends the single question. The caller learns the outcome from RightAnswer.
        Me.Close()
    End Sub

End Class
