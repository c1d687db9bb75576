<?php
echo "placeholder";
