@Code
    ViewData("Title") = "Myhome"
End Code

<h2>@ViewData("Title")</h2>
<p>@ViewData("Message")</p>
