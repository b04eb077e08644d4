// Script shared by every page of the site (Default.aspx and the pages of ConBasePage include it).

// The element of the given id.
function gEi(id) {
  return document.getElementById(id);
}

// Sends a request to an ax* page of the site (ws=ajax) and hands the answer text to callback.
// The site answers a lost session or an unhandled error with "location.href = '...'"
// (ConBasePage, ErrLogModule, MyDbException); that answer is followed instead.
function axRequest(url, params, callback) {
  var xhr = new XMLHttpRequest();
  var body = "ws=ajax" + (params ? "&" + params : "");
  xhr.open("POST", url, true);
  xhr.setRequestHeader("Content-Type", "application/x-www-form-urlencoded");
  xhr.onreadystatechange = function () {
    if (xhr.readyState != 4) return;
    var text = xhr.responseText;
    var m = /^\s*location\.href\s*=\s*'([^']*)'/.exec(text);
    if (m) {
      location.href = m[1];
      return;
    }
    if (callback) callback(text, xhr.status);
  };
  xhr.send(body);
}
