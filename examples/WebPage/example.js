// Example only: included in the head by AttWebPage.IncludeJavaScriptFile, called by the body's onLoad.
function showExample() {
    document.getElementById("onload").innerHTML = "The onLoad script ran (example.js, from AddScriptToOnLoad).";
}
