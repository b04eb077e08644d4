// Script shared by every page of the site (Default.aspx and the pages of ConBasePage include it).

// The element of the given id.
function gEi(id) {
  return document.getElementById(id);
}

// Shows text (not markup) in the page's message box dvMsg.
function showMsg(text) {
  gEi('dvMsg').innerHTML = '';
  gEi('dvMsg').appendChild(document.createTextNode(text));
}

// The value of the box of the given id, urlencoded for a request.
function enc(id) {
  return encodeURIComponent(gEi(id).value);
}

// The value of key k in the query string s (without '?'), decoded; '' when absent.
function arg(s, k) {
  var m = new RegExp('(^|&)' + k + '=([^&]*)').exec(s);
  return m ? decodeURIComponent(m[2]) : '';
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

// Date boxes hold yyyy-mm-dd: today less offset days in that form, and a box's date as the yyyymmdd the ax pages take (sdt, edt).
function dayText(offset) {
  var d = new Date(new Date().getTime() - (offset || 0) * 86400000);
  return d.getFullYear() + '-' + ('0' + (d.getMonth() + 1)).slice(-2) + '-' + ('0' + d.getDate()).slice(-2);
}
function ymd(id) {
  return gEi(id).value.replace(/\D/g, '');
}
